Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Exercises the contact, appointment and project print screens against a SQL Server database. Each
''' test inserts its own contacts, schedule or project rows and a letter through Run, NewContact and
''' NewLetter, picks them on a freshly shown screen, and clicks Print or Email. Printed captures the
''' one new file that a print writes into the Prints folder and returns its text, so merged output
''' is checked as text. TitleAfterEmailing returns the last dialog title recorded during an email
''' click, which lets a blank address be told apart from a finished send. Run is also used by
''' EditorTests for all its database work.
''' </summary>
Public Class PrintScreenTests
    Friend Shared Function Run(ByVal sql As String, ByVal ParamArray nameValuePairs() As Object) As Object
        Using conn As New SqlConnection("Data Source=localhost;Initial Catalog=OfficeToolsPro;User ID=sa;Password=sa")
            Using cmd As New SqlCommand(sql, conn)
                For i As Integer = 0 To nameValuePairs.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(nameValuePairs(i)), nameValuePairs(i + 1))
                Next
                ' The connection opens only after the parameters are added, and both Using blocks
                ' close it even when the command throws.
                conn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Unlike EditorTests.NewLetter, this wraps the plain body in a minimal RTF group, so callers
    ''' pass only text with its &lt;&lt;...&gt;&gt; merge fields.
    ''' </summary>
    Private Shared Function NewLetter(ByVal type As Integer, ByVal title As String, ByVal body As String) As Integer
        Return CInt(Run("INSERT INTO tblFormLetters (fldFormLetterTitle, fldFormLetterBody, fldFormLetterSignature, fldFormLetterType) VALUES (@t, @b, @s, @y); SELECT CONVERT(Int, SCOPE_IDENTITY())",
                        "@t", title, "@b", "{\rtf1\ansi " & body & "\par}", "@s", "{\rtf1\ansi Sincerely\par}", "@y", type))
    End Function

    Private Shared Function NewContact(ByVal name As String) As Integer
        ' Every contact gets the same street, city, zip and Ohio state id looked up from
        ' valtblStates, with fldCurrent and fldContactTypeID both set to 1. @n fills both the
        ' company name and the print-as name. The tests match this fixed address in the printed
        ' output.
        Return CInt(Run("INSERT INTO tblContacts (fldCompanyName, fldPrintAs, fldAddressLine1, fldCity, fldState, fldZipCode, fldCurrent, fldContactTypeID) VALUES (@n, @n, '9 Oak Road', 'Dayton', (SELECT StateID FROM valtblStates WHERE [State\Province] = 'OH'), '45402', 1, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", name))
    End Function

    ''' <summary>Emails with the button, accepting the test letter; gives the last message box's title.</summary>
    Private Shared Function TitleAfterEmailing(ByVal email As Button) As String
        ' Clearing first means Last sees only titles recorded during this click. The three answers
        ' match the dialogs the email path shows, and Last throws if none was recorded.
        Dialogs.Answered.Clear()
        Dialogs.Answer("OK", "Yes", "OK")
        email.PerformClick()
        Return Dialogs.Answered.Last()
    End Function

    ''' <summary>The text of the print that the action writes into Prints/.</summary>
    Private Shared Function Printed(ByVal print As Action) As String
        ' CreateDirectory does nothing if the folder already exists.
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Prints")
        Directory.CreateDirectory(folder)
        ' The snapshot of existing names means files from earlier runs are ignored. Only new names
        ' count, and Assert.Single fails unless the action wrote exactly one.
        Dim before As New HashSet(Of String)(Directory.GetFiles(folder))
        print()
        Dim added = Directory.GetFiles(folder).Where(Function(f) Not before.Contains(f)).ToList()
        Assert.Single(added)
        Return File.ReadAllText(added(0))
    End Function

    <Fact>
    Public Sub TheContactScreenPrintsTheLetterMergedForTheChosenCompany()
        Dim name As String = "Acme " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        Dim title As String = "Welcome " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Both <<CompanyName>> and <<ProfessionType>> must be replaced in the printed letter.
        NewLetter(2, title, "Thank you, <<CompanyName>> (<<ProfessionType>>).")
        ' Gives the contact a newly inserted contact type, whose text the assertion below expects
        ' in place of <<ProfessionType>>.
        Run("INSERT INTO valTblContactTypes (fldContactType) VALUES ('Tax client'); UPDATE tblContacts SET fldContactTypeID = SCOPE_IDENTITY() WHERE fldContactID = @c", "@c", contactID)
        Using screen As New PrintContactFormLetters()
            screen.Show()
            ' Selecting the contact's id limits the print to this company.
            screen.filterCompanyName.SelectedValue = contactID
            screen.cboFormLetter.SelectedIndex = screen.cboFormLetter.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            screen.optPrintStandard.Checked = True
            Dim text As String = Printed(Sub() screen.cmdPrint.PerformClick())
            Assert.Contains("Thank you, " & name & " (Tax client).", text)
            ' Splitting yields one more piece than the number of matches, so a length of 2 means
            ' the address line appears exactly once.
            Assert.Equal(2, text.Split({"Dayton, OH 45402"}, StringSplitOptions.None).Length) ' the address once, from Print Address Section
            Assert.Contains("My Company", text)
            ' After the 5160 option is chosen, the output must still carry the street line.
            screen.optPrint5160.Checked = True
            Assert.Contains("9 Oak Road", Printed(Sub() screen.cmdPrint.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub TheAppointmentScreenPrintsOneLetterPerAppointmentOfTheContact()
        Dim name As String = "Appt " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        ' Both appointments fall three days ahead, on the same day.
        Dim day As Date = Date.Today.AddDays(3)
        Run("INSERT INTO tblSchedule (fldScheduleContactID, fldScheduleEmployeeID, fldScheduleDate, fldScheduleNotes) VALUES (@c, 1, @d, 'Bring W-2 forms')", "@c", contactID, "@d", day)
        ' A second, cancelled appointment on that day. The expected letter line uses the notes of
        ' the first appointment.
        Run("INSERT INTO tblSchedule (fldScheduleContactID, fldScheduleEmployeeID, fldScheduleDate, fldScheduleCancelled) VALUES (@c, 1, @d, 1)", "@c", contactID, "@d", day)
        Dim title As String = "Reminder " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(1, title, "Dear <<ContactName>>, see you on <<AppointmentDate>>: <<AppointmentNotes>>")
        Using screen As New PrintAppointmentFormLetters()
            screen.Show()
            screen.cboCompanyName.SelectedValue = contactID
            screen.cboFormLetterSelection.SelectedIndex = screen.cboFormLetterSelection.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            screen.optPrintWindow.Checked = True
            Dim text As String = Printed(Sub() screen.cmdPrint.PerformClick())
            ' ToShortDateString and ToLongDateString follow the current culture, so the expected
            ' text matches whatever date format the machine uses.
            Assert.Contains("Dear " & name & ", see you on " & day.ToShortDateString() & ": Bring W-2 forms", text)
            Assert.Contains("Appointment: " & day.ToLongDateString(), text)
            Assert.Contains("Page 1 of 1", text)
            ' A blank email address means emailing must not end on the completion dialog.
            Run("UPDATE tblContacts SET fldEmailAddress = ' ' WHERE fldContactID = @c", "@c", contactID)
            screen.optPrintStandard.Checked = True
            Assert.NotEqual("Emailing Complete", TitleAfterEmailing(screen.cmdEmail))
        End Using
    End Sub
    <Fact>
    Public Sub TheProjectScreenPrintsTheLetterForTheCompanysProject()
        Dim name As String = "Proj " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        ' One open project for tax year 2025 with a due date, whose month name
        ' <<ProjectDueDateMonth>> must print in the assertion below.
        Run("INSERT INTO tblProject (fldProjectContactID, fldProjectYear, fldProjectCompleted, fldProjectDueDate) VALUES (@c, 2025, 0, '2026-04-15')", "@c", contactID)
        Dim title As String = "Engagement " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(3, title, "Your <<ProjectYear>> return, <<ProjectClient>>, is due in <<ProjectDueDateMonth>>.")
        Using screen As New PrintProjectFormLetters()
            screen.Show()
            screen.cboCompanyName.SelectedValue = contactID
            screen.cboFormLetter.SelectedIndex = screen.cboFormLetter.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            screen.optStandardLetter.Checked = True
            Assert.Contains("Your 2025 return, " & name & ", is due in April.", Printed(Sub() screen.cmdPrint.PerformClick()))
            Run("UPDATE tblContacts SET fldEmailAddress = ' ' WHERE fldContactID = @c", "@c", contactID)
            Assert.NotEqual("Emailing Complete", TitleAfterEmailing(screen.cmdEmail))
        End Using
    End Sub

    <Fact>
    Public Sub TheStatusStaffFilterKeepsOnlyProjectsWhoseCurrentStatusIsTheirs()
        Dim name As String = "Status " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        Dim descID As Integer = CInt(Run("INSERT INTO valtblProjectStatuses (fldProjectStatusDesc) VALUES ('Review'); SELECT CONVERT(Int, SCOPE_IDENTITY())"))
        ' Each pair is a year and the employee holding its status: 2021 goes to employee 2, 2022
        ' to employee 1, and 2023 gets 0, meaning no status row. Filtering status staff on
        ' employee 1 must keep only 2022.
        For Each yearAndStaff In {({2021, 2}), ({2022, 1}), ({2023, 0})}
            Dim projectID As Integer = CInt(Run("INSERT INTO tblProject (fldProjectContactID, fldProjectYear, fldProjectCompleted, fldProjectCurrentStatusID) VALUES (@c, @y, 0, @d); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@c", contactID, "@y", yearAndStaff(0), "@d", descID))
            If yearAndStaff(1) = 0 Then Continue For ' no status
            Dim statusID As Integer = CInt(Run("INSERT INTO tblProjectStatus (fldProjectID, fldStatusDescriptionID, fldEmployeeID) VALUES (@p, @d, @e); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@p", projectID, "@d", descID, "@e", yearAndStaff(1)))
            ' Links the new status row to its project.
            Run("INSERT INTO tblProjectStatusRelations (fldProjectID, fldProjectStatusID) VALUES (@p, @s)", "@p", projectID, "@s", statusID)
        Next
        Dim title As String = "Status " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(3, title, "Return <<ProjectYear>>.")
        Using screen As New PrintProjectFormLetters()
            screen.Show()
            screen.cboCompanyName.SelectedValue = contactID
            ' Choosing status staff must leave the project staff filter unset.
            screen.cboStatusStaff.SelectedValue = 1
            Assert.Equal(-1, screen.cboProjectStaff.SelectedIndex)
            screen.cboFormLetter.SelectedIndex = screen.cboFormLetter.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            Dim text As String = Printed(Sub() screen.cmdPrint.PerformClick())
            Assert.Contains("Return 2022.", text)
            Assert.DoesNotContain("Return 2021.", text)
            Assert.DoesNotContain("Return 2023.", text)
        End Using
    End Sub

    <Fact>
    Public Sub TheProjectScreensClearFiltersLeavesEveryFilterUnset()
        Using screen As New PrintProjectFormLetters()
            screen.Show()
            ' The screen opens with no company selected and blank combo text.
            Assert.Equal(-1, screen.cboCompanyName.SelectedIndex)
            Assert.Equal("", screen.cboCompanyName.Text)
            ' Two filters are set, the third company and the last contact type, so that Clear has
            ' something to undo.
            screen.cboCompanyName.SelectedIndex = 2
            screen.cboContactType.SelectedIndex = screen.cboContactType.Items.Count - 1
            screen.cmdClear.PerformClick()
            Assert.Equal(-1, screen.cboCompanyName.SelectedIndex)
            Assert.Equal(-1, screen.cboContactType.SelectedIndex)
        End Using
    End Sub

    ''' <summary>A contact screen, as it opens, on the standard letter of this title.</summary>
    Private Shared Function ContactScreenOn(ByVal title As String) As PrintContactFormLetters
        Dim screen As New PrintContactFormLetters()
        screen.Show()
        ' FindIndex returns -1 for a missing title, which leaves no letter selected.
        screen.cboFormLetter.SelectedIndex = screen.cboFormLetter.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
        screen.optPrintStandard.Checked = True
        Return screen
    End Function

    <Fact>
    Public Sub TheContactScreenOpensUnfilteredAndHandPickedContactsReplaceTheCompany()
        Dim first As String = "Pick " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim second As String = "Pick " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim firstID As Integer = NewContact(first)
        Dim secondID As Integer = NewContact(second)
        Dim title As String = "Picked " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(2, title, "Hello <<CompanyName>>.")
        Using screen As PrintContactFormLetters = ContactScreenOn(title)
            ' The screen opens with no company filter and the client services group enabled.
            Assert.Equal(-1, screen.filterCompanyName.SelectedIndex)
            Assert.True(screen.grpClientServices.Enabled)
            screen.filterCompanyName.SelectedValue = firstID
            ' The dialog adds the second contact and removes the first, so the hand-picked list
            ' holds only the second. After the dialog, the company filter must be unset and the
            ' print must name only the second contact.
            Dialogs.WhenShown(Of SelectClients)(Sub(d)
                                                   d.lstContacts.SelectedItem = d.lstContacts.Items.Cast(Of LinqLayer.ContactName)().First(Function(n) n.ContactID = secondID)
                                                   d.cmdAdd.PerformClick()
                                                   d.lstSelected.SelectedItem = d.lstSelected.Items.Cast(Of LinqLayer.Contact)().First(Function(c) c.ContactID = firstID)
                                                   d.cmdRemove.PerformClick()
                                                   d.cmdClose.PerformClick()
                                               End Sub)
            screen.cmdFilterCompany.PerformClick()
            Assert.Equal(-1, screen.filterCompanyName.SelectedIndex)
            Dim text As String = Printed(Sub() screen.cmdPrint.PerformClick())
            Assert.Contains("Hello " & second & ".", text)
            Assert.DoesNotContain(first, text)
        End Using
    End Sub

    <Fact>
    Public Sub WithNoServiceTickedAllContactsGetTheLetter()
        Dim name As String = "Every " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewContact(name)
        ' A second contact with fldTaxLabel set. Ticking csTax and then unticking it leaves no
        ' service ticked.
        Run("UPDATE tblContacts SET fldTaxLabel = 1 WHERE fldContactID = @c", "@c", NewContact("Taxed " & Guid.NewGuid().ToString("N").Substring(0, 8)))
        Dim title As String = "All " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(2, title, "Season's greetings, <<CompanyName>>.")
        Using screen As PrintContactFormLetters = ContactScreenOn(title)
            screen.csTax.Checked = True
            screen.csTax.Checked = False
            ' Yes answers the prompt that the print raises when no service is ticked, before the
            ' click.
            Dialogs.Answer("Yes")
            Assert.Contains("Season's greetings, " & name & ".", Printed(Sub() screen.cmdPrint.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub StandardLettersAreEmailedThroughOutlook()
        Dim name As String = "Mail " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        Run("UPDATE tblContacts SET fldEmailAddress = 'client@example.com' WHERE fldContactID = @c", "@c", contactID)
        Dim title As String = "Notice " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(2, title, "Your documents are ready, <<CompanyName>>.")
        ' Sent mail is written as files into Outbox. The snapshot isolates the one file this test
        ' adds.
        Dim outbox As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outbox")
        Directory.CreateDirectory(outbox)
        Dim before As New HashSet(Of String)(Directory.GetFiles(outbox))
        Using screen As PrintContactFormLetters = ContactScreenOn(title)
            screen.filterCompanyName.SelectedValue = contactID
            ' Three answers are set for the dialogs of a successful send before clicking Email.
            Dialogs.Answer("OK", "Yes", "OK")
            screen.cmdEmail.PerformClick()
        End Using
        ' Single fails unless exactly one new file appeared.
        Dim sent As String = File.ReadAllText(Directory.GetFiles(outbox).Single(Function(f) Not before.Contains(f)))
        Assert.Contains("client@example.com", sent)
        Assert.Contains("Your documents are ready, " & name & ".", sent)
        ' With the address blanked, a second send must not reach the completion dialog.
        Run("UPDATE tblContacts SET fldEmailAddress = ' ' WHERE fldContactID = @c", "@c", contactID)
        Using screen As PrintContactFormLetters = ContactScreenOn(title)
            screen.filterCompanyName.SelectedValue = contactID
            Assert.NotEqual("Emailing Complete", TitleAfterEmailing(screen.cmdEmail))
        End Using
    End Sub

    <Fact>
    Public Sub TheAppointmentScreenStartsOnEveryStaffAndContactAndPrintsTheDateLine()
        Dim name As String = "Visit " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        Run("INSERT INTO tblSchedule (fldScheduleContactID, fldScheduleEmployeeID, fldScheduleDate) VALUES (@c, 1, @d)", "@c", contactID, "@d", Date.Today.AddDays(1))
        Dim title As String = "Visit " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(1, title, "See you soon, <<ContactName>>.")
        Using screen As New PrintAppointmentFormLetters()
            screen.Show()
            ' Every staff member and every contact is shown as no selection when the screen opens.
            Assert.Equal(-1, screen.cboStaff.SelectedIndex)
            Assert.Equal(-1, screen.cboCompanyName.SelectedIndex)
            screen.cboFormLetterSelection.SelectedIndex = screen.cboFormLetterSelection.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            ' The chosen print-as date must appear in the printed date line.
            screen.dtpPrintAsDate.Value = New Date(2026, 7, 4)
            Dim text As String = Printed(Sub() screen.cmdPrint.PerformClick())
            Assert.Contains("July 4, 2026", text)
            Assert.Contains("See you soon, " & name & ".", text)
            ' Email is offered for standard output and hidden once window printing is chosen.
            Assert.True(screen.cmdEmail.Visible)
            screen.optPrintWindow.Checked = True
            Assert.False(screen.cmdEmail.Visible)
            ' The last staff entry is chosen so that Clear has a staff filter to reset.
            screen.cboStaff.SelectedIndex = screen.cboStaff.Items.Count - 1
            screen.cmdClear.PerformClick()
            Assert.Equal(-1, screen.cboStaff.SelectedIndex)
        End Using
    End Sub
End Class
