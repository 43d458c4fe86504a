Option Explicit On

''' <summary>
''' Chooses appointments by staff, date range and contact, then previews, prints or emails the
''' appointment form letters for them, or prints labels and envelopes for their contacts.
''' </summary>
Public Class PrintAppointmentFormLetters

#Region " Events Declared "
    ' Event sent to the parent display form to close this form
    Public Event CloseWindow()
    Public Event ExitApplication()
#End Region
#Region " Data Definition "
    ''' <summary>
    ''' Limited to appointment letters. The constructor reads it through FormLetters to fill the
    ''' letter list sorted by title.
    ''' </summary>
    Private _FormLetters As New LinqLayer.FormLetterManager(LinqLayer.FormLetter.Form_Letter_Type.Appointment)
    ''' <summary>
    ''' Holds the last letter GetAppointmentLetters built. ShowReport reads its PrintOnLetterhead to
    ''' pick the standard report.
    ''' </summary>
    Private template As FormLetterTemplate
    ''' <summary>
    ''' Kept as Object, so the Not in FormClosing converts it late. Only cmdEditFormLetter sets it
    ''' True, and that makes closing skip the editor handling.
    ''' </summary>
    Private CloseEventHandled As Object = False
    Private _EditorForm As HomeEditorForm
#End Region
#Region " Constructors "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Utility.DisplayProgress("Please Wait...", 100, 0)
        ' The letter combo gets a sorted copy, so later changes to the manager do not reach the
        ' list.
        FormLetterSource.DataSource = (From i In FormLetters Order By i.Title).ToList()
        EmployeeSource.DataSource = New LinqLayer.EmployeeManager(True)
        ContactSource.DataSource = (From i In New LinqLayer.ContactNameManager(True) Order By i.Name).ToList()
        dtpFrom.Value = Date.Today
        dtpTo.Value = Date.Today.AddDays(7)
        ' Checking the standard option raises PrintOption_CheckedChanged, unless it was already
        ' checked. That fills the title and description and shows the e-mail button.
        optPrintStandard.Checked = True
        Utility.HideProgress()
    End Sub
#End Region
#Region " Form Load Event "
    ''' <summary>
    ''' No staff or contact selected means appointments of every staff member and contact. Showing
    ''' the form binds the two boxes and they select their first row, so this runs on Load as
    ''' well as on Clear Filters.
    ''' </summary>
    Private Sub ClearFilters(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load, cmdClear.Click
        Utility.ClearSelection(cboStaff, cboCompanyName)
    End Sub
#End Region
#Region " Print Option Changed "
    ''' <summary>
    ''' Shows the chosen report's title and description (kept in the option's Tag). As on the other
    ''' print screens, e-mail and the address block are for standard letters only.
    ''' </summary>
    Private Sub PrintOption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrint5160.CheckedChanged, optPrint5161.CheckedChanged, optPrintEnvelopes.CheckedChanged, optPrintStandard.CheckedChanged, optPrintWindow.CheckedChanged
        Dim reportOption As RadioButton = TryCast(sender, RadioButton)
        ' CheckedChanged fires for the option losing its check as well as the one gaining it. Only
        ' the checked one updates the labels.
        If reportOption Is Nothing OrElse Not reportOption.Checked Then Exit Sub
        lblRptTitle.Text = reportOption.Text
        lblRptDesc.Text = CStr(reportOption.Tag)
        cmdEmail.Visible = optPrintStandard.Checked
        chkOptPrintAddress.Enabled = optPrintStandard.Checked
    End Sub
#End Region
#Region " Form Closing Event "
    ''' <summary>
    ''' Unless Edit Form Letter closed this form, closing returns to the editor. With
    ''' CloseOnEditorOnly (True by default) the editor is shown again. Otherwise it is closed and
    ''' disposed.
    ''' </summary>
    Private Sub PrintAppointmentFormLetters_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not CloseEventHandled Then
            If Utility.CloseOnEditorOnly Then
                ' The EditorForm getter builds a new editor when the old one is gone or disposed,
                ' so this can show a fresh form.
                EditorForm.Show()
                EditorForm.Opacity = 1
            Else
                ' A failing Close is ignored so that Dispose still runs.
                Try
                    EditorForm.Close()
                Catch ex As Exception

                End Try
                EditorForm.Dispose()
            End If
        End If
    End Sub
#End Region
#Region " Property Declarations "
    Public Property EditorForm() As HomeEditorForm
        Get
            ' The getter recreates the form when it is missing or disposed, so it does not hand
            ' out a disposed form.
            If _EditorForm Is Nothing OrElse _EditorForm.IsDisposed Then
                _EditorForm = New HomeEditorForm
            End If
            Return _EditorForm
        End Get
        Set(ByVal value As HomeEditorForm)
            _EditorForm = value
        End Set
    End Property
    Public Property FormLetters() As LinqLayer.FormLetterManager
        Get
            Return _FormLetters
        End Get
        Set(ByVal value As LinqLayer.FormLetterManager)
            _FormLetters = value
        End Set
    End Property
#End Region
#Region " Button Clicks "
    Private Sub cmdEditFormLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFormLetter.Click
        ' The editor is shown here, so closing must not show it again.
        CloseEventHandled = True
        EditorForm.Show()
        EditorForm.Opacity = 1
        ' Close raises FormClosing at once, and the flag set above makes it skip showing or
        ' closing the editor.
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        ShowReport(False)
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ShowReport(True)
    End Sub

    ''' <summary>
    ''' Builds the letters, labels or envelopes the print option asks for and previews or prints
    ''' them, with the report the contact and project screens use for the same option.
    ''' </summary>
    Private Sub ShowReport(ByVal PrintIt As Boolean)
        Try
            Dim letters As ArrayList
            Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument
            ' Labels and envelopes ask for letters without a body. That also skips the check for a
            ' chosen form letter, so they print even when none is selected.
            If optPrint5160.Checked Then
                letters = GetAppointmentLetters(False)
                report = New AddrAvery5160
            ElseIf optPrint5161.Checked Then
                letters = GetAppointmentLetters(False)
                report = New AddrAvery5161
            ElseIf optPrintEnvelopes.Checked Then
                letters = GetAppointmentLetters(False)
                report = New no10Envelope
            ElseIf optPrintWindow.Checked Then
                ' The window and standard letters need a body. With no form letter chosen the list
                ' comes back empty and the user gets the no data message.
                letters = GetAppointmentLetters(True)
                report = New ApptWindowLetterRpt
            Else
                letters = GetAppointmentLetters(True)
                ' Every letter in a run copies PrintOnLetterhead from the same form letter, so the
                ' last one speaks for all. False, or no letter, prints the letterhead; True is for
                ' paper that already carries it.
                If template Is Nothing OrElse Not template.PrintOnLetterhead Then
                    report = New FormLetterLHSG
                Else
                    report = New FormLetterNoLHSG
                End If
            End If
            Utility.HideProgress()
            Me.Cursor = Cursors.Default
            ' Empty when no appointment passes the filters, or when every contact found was one of
            ' the skipped placeholder companies.
            If letters.Count = 0 Then
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
            ElseIf PrintIt Then
                Dim print As New CrystalViewer1(letters, report)
                print.PrintReport()
            Else
                Dim print As New CrystalViewer1(letters, report)
                print.ShowDialog()
            End If
        Catch ex As Exception
            Utility.HideProgress()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds full letters, has the user accept the first as a test in Outlook, then mails each
    ''' letter, or opens it when the contact has no address.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        Dim templates As ArrayList = GetAppointmentLetters(True)
        If templates.Count = 0 Then
            MsgBox("There is no data for this report", MsgBoxStyle.Information, "No Data")
            Exit Sub
        End If
        Try
            ' Outlook is late bound. If it cannot be started, CreateObject throws and the outer
            ' Catch shows the message.
            Dim olApp As Object = CreateObject("Outlook.Application")
            ' A rejected test letter ends the handler before any message is made.
            If Not Utility.AcceptsTestLetter(CType(templates(0), FormLetterTemplate)) Then
                Exit Sub
            End If
            Dim letters As Integer = 0
            For Each letter As FormLetterTemplate In templates
                letters += 1
                ' For the 3rd of 10 letters this calls DisplayProgress(text, 10, 3), so the bar
                ' shows 3 out of 10.
                Utility.DisplayProgress("Emailing Letters...", templates.Count, letters)
                Dim message As Object = olApp.CreateItem(0)
                Using rtf As New RichTextBox()
                    message.To = Utility.GetEmailAddress(letter.ContactID)
                    message.Subject = letter.Title
                    rtf.Rtf = letter.Body
                    message.Body = rtf.Text & vbNewLine & vbNewLine
                    ' As in AcceptsTestLetter, a signature that is not RTF makes the Rtf setter
                    ' throw and is appended as stored.
                    Try
                        rtf.Rtf = letter.Signature
                        message.Body += rtf.Text
                    Catch ex As Exception
                        message.Body += letter.Signature
                    End Try
                End Using
                ' A contact with no email address gets its message opened for the user to finish.
                If message.To = "" Then
                    message.Display()
                Else
                    message.Send()
                End If
            Next
        Catch ex As Exception
            Utility.HideProgress()
            MsgBox(ex.Message)
            Exit Sub
        End Try
        Utility.HideProgress()
        MsgBox("Emailing of Form Letters has Completed", MsgBoxStyle.Information, "Emailing Complete")
    End Sub
#End Region
#Region " Get Appointment Letters "
    ''' <summary>
    ''' The appointments that pass the staff, date and contact choices, by date and time; cancelled
    ''' appointments and those with no contact get no letter.
    ''' </summary>
    Private Function GetAppointments() As List(Of LinqLayer.Schedule)
        ' With no staff chosen, the parameterless manager is used. The Where below applies the
        ' date range on dates alone, so the result is bounded whichever manager loaded it.
        Dim appointments As LinqLayer.ScheduleManager
        If cboStaff.SelectedIndex = -1 Then
            appointments = New LinqLayer.ScheduleManager()
        Else
            appointments = New LinqLayer.ScheduleManager(CInt(cboStaff.SelectedValue), dtpFrom.Value.Date, dtpTo.Value.Date)
        End If
        ' Both sides drop the time of day. A 2 PM appointment on the To date is still included,
        ' e.g. 2026-03-11 with the range 2026-03-04 to 2026-03-11.
        Dim query = From a In appointments _
                    Where a.ScheduleDate.Date >= dtpFrom.Value.Date AndAlso a.ScheduleDate.Date <= dtpTo.Value.Date _
                    AndAlso a.ContactID > 0 AndAlso Not a.Cancelled
        If cboCompanyName.SelectedIndex <> -1 Then
            ' The contact filter is chained onto the query above. SelectedValue is the contact ID.
            query = From a In query Where a.ContactID = CInt(cboCompanyName.SelectedValue)
        End If
        ' Sorted by day, then by start time with its date part ignored. On one day 9:00 comes
        ' before 14:00 whatever date StartTime carries.
        Return (From a In query Order By a.ScheduleDate, a.StartTime.TimeOfDay).ToList()
    End Function

    ''' <summary>
    ''' Builds one letter per appointment with the selected form letter, its merge fields filled
    ''' from the appointment and its contact; without a body for labels and envelopes.
    ''' </summary>
    Private Function GetAppointmentLetters(ByVal WithBody As Boolean) As ArrayList
        Dim retVal As New ArrayList
        Dim selectedTemplate As LinqLayer.FormLetter = TryCast(cboFormLetterSelection.SelectedItem, LinqLayer.FormLetter)
        ' Returns before the progress window opens. Callers treat the empty list as no data.
        If WithBody AndAlso selectedTemplate Is Nothing Then Return retVal
        Utility.DisplayProgress("Generating Form Letters...", 100, 0)
        Me.Cursor = Cursors.WaitCursor
        Dim appointments As List(Of LinqLayer.Schedule) = GetAppointments()
        Dim count As Integer = 0
        For Each appt As LinqLayer.Schedule In appointments
            count += 1
            Utility.DisplayProgress("Generating Form Letters...", appointments.Count, count)
            ' A letter is made for each contact row the manager returns for the appointment's
            ' ContactID.
            Using cm As New LinqLayer.ContactManager(appt.ContactID, LinqLayer.ContactManager.ID_Type.ContactID, -1)
                For Each contactItem As LinqLayer.Contact In cm
                    ' These placeholder companies get no letter, label or envelope.
                    If contactItem.CompanyName = "(Unspecified)" Or contactItem.CompanyName = "Personal Appointment" Then Continue For
                    Dim LetterTemplate As New FormLetterTemplate
                    LetterTemplate.FormLetterType = LinqLayer.FormLetter.Form_Letter_Type.Appointment
                    LetterTemplate.ContactID = contactItem.ContactID
                    LetterTemplate.CompanyName = contactItem.CompanyName
                    LetterTemplate.PrintAddrLine2OnSecondLine = True
                    LetterTemplate.Address1 = contactItem.AddressLine1
                    LetterTemplate.Address2 = contactItem.AddressLine2
                    LetterTemplate.City = contactItem.City
                    LetterTemplate.State = contactItem.StateName
                    LetterTemplate.Zip = contactItem.ZipCode
                    ' Long date then short time in the current culture, e.g. "Wednesday, March 4,
                    ' 2026 9:30 AM" under en-US.
                    LetterTemplate.DateTimeString = appt.ScheduleDate.ToLongDateString() & " " & appt.StartTime.ToShortTimeString()
                    LetterTemplate.LabelApptString = "Appointment:"
                    LetterTemplate.EmployeeName = GetEmployeeName(appt.EmployeeID)
                    ' The company record is opened again for each letter, so its details are read
                    ' once per contact.
                    Using mc As New LinqLayer.MyCompany()
                        LetterTemplate.MyCompanyName = mc.MyCompany1.CompanyName
                        LetterTemplate.MyAddress1 = mc.MyCompany1.AddressLine1
                        LetterTemplate.MyAddress2 = mc.MyCompany1.AddressLine2
                        LetterTemplate.MyCity = mc.MyCompany1.City
                        LetterTemplate.MyState = mc.MyCompany1.State
                        LetterTemplate.MyZip = mc.MyCompany1.Zip
                        ' The footer comes from the company's invoice page footer. Text that is
                        ' not RTF makes the Rtf setter throw and is loaded as plain text instead,
                        ' so Footer always holds RTF.
                        If chkOptPrintFooter.Checked Then
                            Using rtf As New RichTextBox()
                                Try
                                    rtf.Rtf = mc.MyCompany1.InvoiceBodyPageFooter
                                Catch ex As Exception
                                    rtf.Text = mc.MyCompany1.InvoiceBodyPageFooter
                                End Try
                                LetterTemplate.Footer = rtf.Rtf
                            End Using
                        End If
                    End Using
                    If WithBody Then
                        LetterTemplate.Title = selectedTemplate.Title
                        LetterTemplate.Body = GetBodySection(contactItem, selectedTemplate.Body)
                        ' Both the staff signature image and its text are looked up by the
                        ' contact's ID.
                        If selectedTemplate.UseStaffSignatures Then
                            LetterTemplate.SignatureGraphic = FormLetterTemplate.GetStaffSignatureGraphic(contactItem.ContactID)
                            LetterTemplate.Signature = FormLetterTemplate.GetStaffSignature(contactItem.ContactID)
                        Else
                            LetterTemplate.Signature = selectedTemplate.Signature
                            ' A missing signature graphic becomes an empty image, so this branch
                            ' never leaves it Nothing.
                            LetterTemplate.SignatureGraphic = If(selectedTemplate.SignatureGraphic, FormLetterTemplate.CreateEmptyImage())
                        End If
                        LetterTemplate.PrintOnLetterhead = selectedTemplate.PrintOnLetterhead
                        If selectedTemplate.UseLetterheadGraphic Then
                            LetterTemplate.LetterheadGraphic = FormLetterTemplate.GetLetterheadGraphic
                        Else
                            LetterTemplate.LetterheadGraphic = FormLetterTemplate.CreateLetterheadFromText
                        End If
                        ' Called after every field is filled so the merge fields see the data.
                        LetterTemplate.ReplaceMergeFieldData(contactItem.ContactID, appt)
                    End If
                    retVal.Add(LetterTemplate)
                    ' Set for labels too. After the loop it is the last letter built, which
                    ' ShowReport reads.
                    template = LetterTemplate
                Next
            End Using
        Next
        Utility.HideProgress()
        Me.Cursor = Cursors.Default
        Return retVal
    End Function

    ''' <summary>
    ''' The letter's body with the Print As date on top and, for a standard letter with Print
    ''' Address checked, the contact's address block below it, as the other print screens put them.
    ''' </summary>
    Private Function GetBodySection(ByVal Contact As LinqLayer.Contact, ByVal Body As String) As String
        ' The Print As date in the current culture, e.g. "March 4, 2026", followed by a blank
        ' line.
        Dim head As String = dtpPrintAsDate.Value.ToString("MMMM d, yyyy") & vbCrLf & vbCrLf
        If chkOptPrintAddress.Checked AndAlso optPrintStandard.Checked Then
            ' Blank lines are dropped. VB string comparison treats Nothing as "", so missing lines
            ' go too.
            Dim lines = {Contact.PrintAs, Contact.AddressLine1, Contact.AddressLine2, Contact.AddressLine3}.Where(Function(l) l <> "").ToList()
            ' For example "Springfield, IL 62701". With all three parts empty this gives ",  ",
            ' which trims to "," and is left out.
            Dim cityLine As String = String.Format("{0}, {1} {2}", Contact.City, Contact.StateName, Contact.ZipCode)
            If Trim(cityLine) <> "," Then lines.Add(cityLine)
            head &= String.Join(vbCrLf, lines) & vbCrLf & vbCrLf
        End If
        Using rtb As New RichTextBox()
            ' Body must be valid RTF, or the setter throws to the caller.
            rtb.Rtf = Body
            rtb.SelectionStart = 0
            ' With nothing selected at position 0, this inserts the head as plain text in front of
            ' the stored body and keeps the body's formatting.
            rtb.SelectedText = head
            Return rtb.Rtf
        End Using
    End Function

    ''' <summary>
    ''' Returns the first employee the manager finds for the ID, or "" when it finds none.
    ''' </summary>
    Private Function GetEmployeeName(ByVal EmployeeID As Integer) As String
        Using em As New LinqLayer.EmployeeManager(EmployeeID)
            For Each emp As LinqLayer.Employee In em
                Return emp.FullName
            Next
        End Using
        Return ""
    End Function
#End Region

End Class
