Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows.Forms

Public Class PrintScreenTests
    Friend Shared Function Run(ByVal sql As String, ByVal ParamArray nameValuePairs() As Object) As Object
        Using conn As New SqlConnection("Data Source=localhost;Initial Catalog=OfficeToolsPro;User ID=sa;Password=sa")
            Using cmd As New SqlCommand(sql, conn)
                For i As Integer = 0 To nameValuePairs.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(nameValuePairs(i)), nameValuePairs(i + 1))
                Next
                conn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function NewLetter(ByVal type As Integer, ByVal title As String, ByVal body As String) As Integer
        Return CInt(Run("INSERT INTO tblFormLetters (fldFormLetterTitle, fldFormLetterBody, fldFormLetterSignature, fldFormLetterType) VALUES (@t, @b, @s, @y); SELECT CONVERT(Int, SCOPE_IDENTITY())",
                        "@t", title, "@b", "{\rtf1\ansi " & body & "\par}", "@s", "{\rtf1\ansi Sincerely\par}", "@y", type))
    End Function

    Private Shared Function NewContact(ByVal name As String) As Integer
        Return CInt(Run("INSERT INTO tblContacts (fldCompanyName, fldPrintAs, fldAddressLine1, fldCity, fldState, fldZipCode, fldCurrent, fldContactTypeID) VALUES (@n, @n, '9 Oak Road', 'Dayton', (SELECT StateID FROM valtblStates WHERE [State\Province] = 'OH'), '45402', 1, 1); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@n", name))
    End Function

    ''' <summary>The text of the print that the action writes into Prints/.</summary>
    Private Shared Function Printed(ByVal print As Action) As String
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Prints")
        Directory.CreateDirectory(folder)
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
        NewLetter(2, title, "Thank you, <<CompanyName>>.")
        Using screen As New PrintContactFormLetters()
            screen.Show()
            screen.filterCompanyName.SelectedValue = contactID
            screen.cboFormLetter.SelectedIndex = screen.cboFormLetter.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            screen.optPrintStandard.Checked = True
            Dim text As String = Printed(Sub() screen.cmdPrint.PerformClick())
            Assert.Contains("Thank you, " & name & ".", text)
            Assert.Contains("Dayton, OH 45402", text)
            Assert.Contains("My Company", text)
            screen.optPrint5160.Checked = True
            Assert.Contains("9 Oak Road", Printed(Sub() screen.cmdPrint.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub TheAppointmentScreenPrintsOneLetterPerAppointmentOfTheContact()
        Dim name As String = "Appt " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        Dim day As Date = Date.Today.AddDays(3)
        Run("INSERT INTO tblSchedule (fldScheduleContactID, fldScheduleEmployeeID, fldScheduleDate, fldScheduleNotes) VALUES (@c, 1, @d, 'Bring W-2 forms')", "@c", contactID, "@d", day)
        Run("INSERT INTO tblSchedule (fldScheduleContactID, fldScheduleEmployeeID, fldScheduleDate, fldScheduleCancelled) VALUES (@c, 1, @d, 1)", "@c", contactID, "@d", day)
        Dim title As String = "Reminder " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(1, title, "Dear <<ContactName>>, see you on <<AppointmentDate>>: <<AppointmentNotes>>")
        Using screen As New PrintAppointmentFormLetters()
            screen.Show()
            screen.cboCompanyName.SelectedValue = contactID
            screen.cboFormLetterSelection.SelectedIndex = screen.cboFormLetterSelection.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            screen.optPrintWindow.Checked = True
            Dim text As String = Printed(Sub() screen.cmdPrint.PerformClick())
            Assert.Contains("Dear " & name & ", see you on " & day.ToShortDateString() & ": Bring W-2 forms", text)
            Assert.Contains("Appointment: " & day.ToLongDateString(), text)
            Assert.Contains("Page 1 of 1", text)
        End Using
    End Sub
    <Fact>
    Public Sub TheProjectScreenPrintsTheLetterForTheCompanysProject()
        Dim name As String = "Proj " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim contactID As Integer = NewContact(name)
        Run("INSERT INTO tblProject (fldProjectContactID, fldProjectYear, fldProjectCompleted) VALUES (@c, 2025, 0)", "@c", contactID)
        Dim title As String = "Engagement " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(3, title, "Your <<ProjectYear>> return, <<ProjectClient>>.")
        Using screen As New PrintProjectFormLetters()
            screen.Show()
            For Each filter As ComboBox In {screen.cboStatusStaff, screen.cboStatus, screen.cboProjectStaff, screen.cboYear, screen.cboProject, screen.cboEntityType, screen.cboContactType}
                filter.SelectedIndex = -1
            Next
            screen.cboCompanyName.SelectedValue = contactID
            screen.cboFormLetter.SelectedIndex = screen.cboFormLetter.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
            screen.optStandardLetter.Checked = True
            Assert.Contains("Your 2025 return, " & name & ".", Printed(Sub() screen.cmdPrint.PerformClick()))
        End Using
    End Sub
End Class
