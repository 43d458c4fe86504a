' Lets the user pick project filters and a project form letter, then builds one FormLetterTemplate
' per matching project and sends the list to a Crystal report for printing or preview, or emails
' each letter through Outlook. The Load handler fills the filter combos and resets state.
' GetFormLetters builds full letters through GetBodySection and GetEmployeeName, while GetLabels
' runs the same project and contact filtering but fills only address data. Both builders replace
' the shared ContactList and record their last letter in template, which the print and preview
' handlers read to choose the standard-letter report. CloseEventHandled and EditorForm decide what
' happens to the editor window when this form closes.
Imports System.ComponentModel
Imports LinqLayer
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine

Public Class PrintProjectFormLetters

    ' The contact list for this project
    Private ContactList As LinqLayer.ContactManager

    ''' <summary>
    ''' Starts False and is set True only by cmdEditFormLetter_Click just before it closes the form,
    ''' so FormClosing leaves alone the editor that handler has just shown.
    ''' </summary>
    Private CloseEventHandled As Boolean
    ''' <summary>
    ''' Backing field for EditorForm; the getter creates a HomeEditorForm on first access if none
    ''' was assigned.
    ''' </summary>
    Private _EditorForm As HomeEditorForm
    ''' <summary>
    ''' Project-type letters: they fill the letter combo in Load, and both builders scan them for
    ''' the ID in cboFormLetter.SelectedValue.
    ''' </summary>
    Private _FormLetters As LinqLayer.FormLetterManager
    ''' <summary>
    ''' The last FormLetterTemplate added by GetFormLetters or GetLabels. It stays Nothing until a
    ''' letter is built, and it keeps the value from an earlier run when a later run adds nothing.
    ''' </summary>
    Private template As FormLetterTemplate

    Public Event ExitApplication()
    Public Event CloseWindow()

    ''' <summary>
    ''' The fields are set before InitializeComponent. ContactList is emptied again when Load calls
    ''' cmdClear_Click, so the builders start from either a hand-picked list or an empty one.
    ''' </summary>
    Public Sub New()
        ContactList = New ContactManager(New Object())

        CloseEventHandled = False

        ' Only project-type letters are loaded, so every template built here also gets the Project
        ' letter type.
        _FormLetters = New FormLetterManager(LinqLayer.FormLetter.Form_Letter_Type.Project)

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reading this property always returns a form, because it creates one when none is set.
    ''' FormClosing can therefore create an editor only to close and dispose it, if nothing was
    ''' assigned beforehand.
    ''' </summary>
    Public Property EditorForm() As HomeEditorForm
        Get
            If _EditorForm Is Nothing Then
                _EditorForm = New HomeEditorForm()
            End If
            Return _EditorForm
        End Get
        Set(ByVal value As HomeEditorForm)
            _EditorForm = value
        End Set
    End Property

    Public Property FormLetters() As FormLetterManager
        Get
            Return _FormLetters
        End Get
        Set(ByVal value As FormLetterManager)
            _FormLetters = value
        End Set
    End Property

    ''' <summary>
    ''' Fills every filter combo from its manager, each sorted for display, then resets the filters
    ''' and selects the standard-letter option. The two staff combos each get their own list built
    ''' from the same EmployeeManager.
    ''' </summary>
    Private Sub ProjectFormLetters_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim employees = New EmployeeManager(True)

        ' Load combo boxes etc
        ProjectDescriptionManagerBindingSource.DataSource = (From item As ProjectDescription In New ProjectDescriptionManager() _
                                                            Order By item.Description).ToList()

        ' The True argument is passed as it stands; its meaning lies inside ContactNameManager.
        ContactNameManagerBindingSource.DataSource = (From item As ContactName In New ContactNameManager(True) _
                                                     Order By item.Name).ToList()

        ContactTypeManagerBindingSource.DataSource = (From item As ContactType In New ContactTypeManager() _
                                                        Order By item.Description).ToList()

        EntityTypeManagerBindingSource.DataSource = (From item As EntityType In New EntityTypeManager() _
                                                    Order By item.Description).ToList()

        StatusEmployeeSource.DataSource = (From z As Employee In employees Order By z.SortOrder).ToList()
        EmployeeManagerBindingSource.DataSource = (From z As Employee In employees Order By z.SortOrder).ToList()

        AssignmentDescManagerBindingSource.DataSource = (From item As AssignmentDesc In New AssignmentDescManager() _
                                                        Order By item.ProjectStatusDesc).ToList()

        ' FormLetters() reads the property, so a manager assigned through the setter before Load
        ' is the one that gets bound here.
        FormLetterManagerBindingSource.DataSource = (From item As FormLetter In FormLetters() _
                                                    Order By item.Title).ToList()
        ' The box bound here selects nothing though it shows the first letter (seen under Mono).
        cboFormLetter.SelectedIndex = FormLetterManagerBindingSource.Position


        ' The year list runs from 15 years before the current year through 10 years after it,
        ' which is 26 Integer entries. The builders compare these Integers with proj.Year through
        ' SelectedItem.
        For y As Integer = Date.Now.Year - 15 To Date.Now.Year + 10
            cboYear.Items.Add(y)
        Next

        ' Called directly with a Nothing sender: it clears every filter combo and empties
        ' ContactList, so no earlier selection carries over.
        cmdClear_Click(Nothing, EventArgs.Empty)

        ' Selecting this option raises CheckedChanged, which routes through PrintOptionChanged and
        ' sets the checkbox states and description labels for standard letters.
        optStandardLetter.Checked = True
    End Sub

    ''' <summary>
    ''' Shared handler for the five output options. Switching options raises CheckedChanged on both
    ''' the old button and the new one, and the Checked test keeps only the newly checked button.
    ''' The case is chosen by matching the control's Name.
    ''' </summary>
    Public Sub PrintOptionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optWindowLetter.CheckedChanged, optStandardLetter.CheckedChanged, optEnvelopes.CheckedChanged, optAvery5160.CheckedChanged, optAvery5161.CheckedChanged
        Dim pO As RadioButton = TryCast(sender, RadioButton)

        If pO Is Nothing Then
            Return
        End If

        If Not pO.Checked Then
            Return
        End If

        Select Case pO.Name
            ' Only the standard letter leaves the address choice to the user, and it starts
            ' unchecked. Email is offered only here, because cmdEmail_Click always builds full
            ' letters.
            Case optStandardLetter.Name
                chkPrintFooter.Enabled = True
                chkPrintAddress.Enabled = True
                chkPrintAddress.Checked = False
                cmdEmail.Visible = True

                lblDesc1.Text = "Standard Letter"
                lblDesc2.Text = "A Form Letter that goes into a standard business envelope"
            ' The address flag is forced on and locked here. GetBodySection inserts the address
            ' only when optStandardLetter is checked, so for window letters this flag does not
            ' change the body.
            Case optWindowLetter.Name
                chkPrintFooter.Enabled = True
                chkPrintAddress.Enabled = False
                chkPrintAddress.Checked = True
                cmdEmail.Visible = False

                lblDesc1.Text = "Window Letter"
                lblDesc2.Text = "A Form Letter that goes into a Window Envelope"
            ' Envelopes and both label types turn the footer and address options off, because
            ' GetLabels builds no letter body.
            Case optEnvelopes.Name
                chkPrintFooter.Enabled = False
                chkPrintAddress.Enabled = False
                chkPrintAddress.Checked = False
                cmdEmail.Visible = False

                lblDesc1.Text = "Envelopes"
                lblDesc2.Text = "A standard #10 business envelope for each Project Letter"
            Case optAvery5160.Name
                chkPrintFooter.Enabled = False
                chkPrintAddress.Enabled = False
                chkPrintAddress.Checked = False
                cmdEmail.Visible = False

                lblDesc1.Text = "Avery 5160 Mailing Labels"
                lblDesc2.Text = "Mailing labels for each letter, size 1 x 2 5/8 inches"
            Case optAvery5161.Name
                chkPrintFooter.Enabled = False
                chkPrintAddress.Enabled = False
                chkPrintAddress.Checked = False
                cmdEmail.Visible = False

                lblDesc1.Text = "Avery 5161 Mailing Labels"
                lblDesc2.Text = "Mailing labels for each Project, size 1 x 4 inches"
        End Select
    End Sub

    ''' <summary>
    ''' Also called from Load. Clearing ContactList makes the next build fall back to all contacts.
    ''' The company combo is re-enabled because cmdSelectContacts_Click disables it while a
    ''' hand-picked list is active.
    ''' </summary>
    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ' Clear filters
        Utility.ClearSelection(cboCompanyName, cboContactType, cboEntityType, cboProject, cboProjectStaff, cboStatus, cboStatusStaff, cboYear)
        cboCompanyName.Enabled = True
        ContactList.Clear()
    End Sub

    ''' <summary>
    ''' Sets the flag before Close so that FormClosing does not close and dispose the editor that
    ''' was just shown.
    ''' </summary>
    Private Sub cmdEditFormLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFormLetter.Click
        EditorForm.Show()
        EditorForm.Opacity = 1.0

        CloseEventHandled = True

        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes the shared ContactList into the dialog and reads its Count afterwards, so the
    ''' dialog's changes to that manager decide whether the company filter stays usable.
    ''' </summary>
    Private Sub cmdSelectContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectContacts.Click
        Dim sc As New SelectClients(ContactList)
        sc.ShowDialog()

        ' The company filter is cleared and disabled while contacts are hand-picked. A selected
        ' company makes the builders replace ContactList with that one company, which would throw
        ' away the picked list.
        Utility.ClearSelection(cboCompanyName)

        If ContactList.Count = 0 Then
            cboCompanyName.Enabled = True
        Else
            cboCompanyName.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close except the one started by the edit button. Utility.CloseOnEditorOnly
    ''' decides whether the editor is brought back into view or shut down. Errors from
    ''' EditorForm.Close are swallowed so that Dispose still runs.
    ''' </summary>
    Private Sub ProjectFormLetters_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not CloseEventHandled Then
            If Utility.CloseOnEditorOnly Then
                EditorForm.Show()
                EditorForm.Opacity = 1.0
            Else
                Try
                    EditorForm.Close()
                Catch ex As Exception
                End Try
                EditorForm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the letters, lets Utility.AcceptsTestLetter approve the run using the first letter,
    ''' then creates one Outlook mail item per letter. An exception at any point ends the loop,
    ''' hides the progress display and shows the message; mails already sent stay sent.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        ' Get array of letters
        Dim FormLetters As ArrayList = GetFormLetters()

        If FormLetters.Count = 0 Then
            MsgBox("There is no data for this report", MsgBoxStyle.Information, "No Data")
            Exit Sub
        End If

        Try
            ' Launch outlook
            Dim myOutlook As Object = CreateObject("Outlook.Application")
            If myOutlook Is Nothing Then
                MsgBox("You must have Microsoft Outlook 2003 or newer installed in order to email form letters.", MsgBoxStyle.Information, "No Outlook Detected")
                Exit Sub
            End If

            Dim myNamespace As Object = myOutlook.GetNamespace("MAPI")

            If Not Utility.AcceptsTestLetter(CType(FormLetters(0), FormLetterTemplate)) Then
                Exit Sub
            End If

            ' Create a message for each letter
            Dim ProgressCounter As Integer = 0
            Dim formLetter As FormLetterTemplate
            ' The ArrayList holds only FormLetterTemplate objects, so the For Each cast to the
            ' declared loop variable holds for every item.
            For Each formLetter In FormLetters
                ProgressCounter = ProgressCounter + 1
                Utility.DisplayProgress("Emailing Letters...", FormLetters.Count, ProgressCounter)

                ' Item type 0 in Outlook's CreateItem is a mail item.
                Dim myEmail As Object = myOutlook.CreateItem(0)
                ' The RichTextBox converts the RTF body to plain text for the mail. Its Text is
                ' read before the signature is loaded into the same box.
                Using rtb As RichTextBox = New RichTextBox
                    myEmail.To = Utility.GetEmailAddress(formLetter.ContactID)
                    myEmail.Subject = formLetter.Title
                    rtb.Rtf = formLetter.Body
                    myEmail.Body = rtb.Text

                    myEmail.Body = myEmail.Body + vbNewLine + vbNewLine

                    ' A signature that isn't valid RTF makes the Rtf setter throw, and the raw
                    ' string is appended instead.
                    Try
                        rtb.Rtf = formLetter.Signature
                        myEmail.Body = myEmail.Body + rtb.Text
                    Catch
                        myEmail.Body = myEmail.Body + formLetter.Signature
                    End Try
                End Using

                ' When no address was found for the contact, the mail is opened for the user to
                ' complete instead of being sent.
                If myEmail.To = "" Then
                    myEmail.Display()
                Else
                    myEmail.Send()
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

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Chooses the data builder and the report from the checked output option: letters use
    ''' GetFormLetters, while labels and envelopes use GetLabels. The list then goes to
    ''' CrystalViewer1 for direct printing. A Nothing list and an empty list give the same message.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Dim FormLetters As ArrayList
            Dim myReport As ReportDocument

            If optStandardLetter.Checked Then
                FormLetters = GetFormLetters()

                ' template is read after GetFormLetters has run, so the report follows
                ' PrintOnLetterhead of the last letter built. When no letter was built,
                ' FormLetterLHSG is chosen.
                If template Is Nothing OrElse Not template.PrintOnLetterhead Then
                    myReport = New FormLetterLHSG()
                Else
                    myReport = New FormLetterNoLHSG()
                End If
            ElseIf optWindowLetter.Checked Then
                FormLetters = GetFormLetters()
                myReport = New ApptWindowLetterRpt()
            ElseIf optAvery5160.Checked Then
                FormLetters = GetLabels()
                myReport = New AddrAvery5160()
            ElseIf optAvery5161.Checked Then
                FormLetters = GetLabels()
                myReport = New AddrAvery5161()
            ElseIf optEnvelopes.Checked Then
                FormLetters = GetLabels()
                myReport = New no10Envelope()
            End If

            If myReport Is Nothing Then
                Exit Sub
            End If

            If FormLetters Is Nothing Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf FormLetters.Count = 0 Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            ' The builders have already hidden the progress display and reset the cursor; both are
            ' reset again here before the viewer opens.
            Utility.HideProgress()
            Me.Cursor = Cursors.Default

            Dim v As New CrystalViewer1(FormLetters, myReport)
            v.PrintReport()
            ' The viewer is disposed right after printing, so it is not kept between runs.
            v.Dispose()

        Catch ex As Exception
            Utility.HideProgress()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same selection and checks as cmdPrint_Click, but the viewer opens as a modal dialog for
    ''' preview. A change to the option-to-report mapping has to be made in both handlers.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        Try
            Dim FormLetters As ArrayList
            Dim myReport As ReportDocument

            If optStandardLetter.Checked Then
                FormLetters = GetFormLetters()

                ' As in printing, the report choice depends on the last template built by the
                ' GetFormLetters call just above.
                If template Is Nothing OrElse Not template.PrintOnLetterhead Then
                    myReport = New FormLetterLHSG()
                Else
                    myReport = New FormLetterNoLHSG()
                End If
            ElseIf optWindowLetter.Checked Then
                FormLetters = GetFormLetters()
                myReport = New ApptWindowLetterRpt()
            ElseIf optAvery5160.Checked Then
                FormLetters = GetLabels()
                myReport = New AddrAvery5160()
            ElseIf optAvery5161.Checked Then
                FormLetters = GetLabels()
                myReport = New AddrAvery5161()
            ElseIf optEnvelopes.Checked Then
                FormLetters = GetLabels()
                myReport = New no10Envelope()
            End If

            If myReport Is Nothing Then
                Exit Sub
            End If

            If FormLetters Is Nothing Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
                Exit Sub
            ElseIf FormLetters.Count = 0 Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Utility.HideProgress()
            Me.Cursor = Cursors.Default

            Dim v As New CrystalViewer1(FormLetters, myReport)
            v.ShowDialog()
            v.Dispose()
        Catch ex As Exception
            Utility.HideProgress()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' When the user erases a combo's text, its index is reset to -1. Every filter test checks
    ''' SelectedIndex &lt;&gt; -1, so an erased combo then counts as no filter.
    ''' </summary>
    Private Sub ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboYear.SelectedIndexChanged, cboStatusStaff.SelectedIndexChanged, cboStatus.SelectedIndexChanged, cboProjectStaff.SelectedIndexChanged, cboProject.SelectedIndexChanged, cboEntityType.SelectedIndexChanged, cboContactType.SelectedIndexChanged, cboCompanyName.SelectedIndexChanged
        Dim cO As ComboBox = TryCast(sender, ComboBox)

        If cO Is Nothing Then
            Return
        End If

        If cO.Text = "" Then
            cO.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' True only when all nine combos, cboFormLetter included, are at -1. The builders use it only
    ''' to skip InFilter(Contact). That function passes contacts anyway when its two type combos are
    ''' unset, so this check changes no result.
    ''' </summary>
    Private Function NoFiltersSelected() As Boolean
        If cboCompanyName.SelectedIndex <> -1 Then
            Return False
        End If
        If cboContactType.SelectedIndex <> -1 Then
            Return False
        End If
        If cboEntityType.SelectedIndex <> -1 Then
            Return False
        End If
        If cboFormLetter.SelectedIndex <> -1 Then
            Return False
        End If
        If cboProject.SelectedIndex <> -1 Then
            Return False
        End If
        If cboProjectStaff.SelectedIndex <> -1 Then
            Return False
        End If
        If cboStatus.SelectedIndex <> -1 Then
            Return False
        End If
        If cboStatusStaff.SelectedIndex <> -1 Then
            Return False
        End If
        If cboYear.SelectedIndex <> -1 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Applies only the status-staff filter. When it is set, a project without a current status
    ''' assignment is excluded. Other project filters are applied in the builders' LINQ queries.
    ''' </summary>
    Private Function InFilter(ByVal p As Project) As Boolean
        If cboStatusStaff.SelectedIndex <> -1 Then
            Dim pO As ProjectAssignment = p.GetCurrentStatus()

            If pO Is Nothing Then
                Return False
            End If
            ' Compares against SelectedValue as Object, relying on late-bound comparison of the
            ' IDs.
            If pO.EmployeeID <> cboStatusStaff.SelectedValue Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' A contact must match both the contact-type filter and the entity-type filter; a filter left
    ''' unset lets every contact through.
    ''' </summary>
    Private Function InFilter(ByVal c As Contact) As Boolean
        If cboContactType.SelectedIndex <> -1 Then
            If c.ContactTypeID <> cboContactType.SelectedValue Then
                Return False
            End If
        End If
        If cboEntityType.SelectedIndex <> -1 Then
            If c.EntityTypeID <> cboEntityType.SelectedValue Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the full letters. First it settles which contacts qualify: a selected company gives a
    ''' one-contact list, an empty list gives all contacts, and otherwise the hand-picked list is
    ''' used. Then it filters the projects and, for each surviving project whose contact qualifies,
    ''' creates one template from the letter selected in cboFormLetter. If no letter is selected, no
    ''' template matches and an empty list is returned.
    ''' </summary>
    Private Function GetFormLetters() As ArrayList
        ' An array containing a collection of FormLetterTemplate objects
        Dim letterList As New ArrayList()

        Utility.DisplayProgress("Generating Form Letters...", 100, 0)

        Me.Cursor = Cursors.WaitCursor

        ' Validate Contact Selections
        If cboCompanyName.SelectedIndex <> -1 Then
            ' The replacement stays in the field after this call, so later builds and
            ' cmdEmail_Click see this one-company list until it is cleared or reselected.
            ContactList = New ContactManager(CInt(cboCompanyName.SelectedValue), ContactManager.ID_Type.ContactID, -1)
        ElseIf ContactList.Count = 0 Then
            ContactList = New ContactManager(True, -1)
        End If

        ' Get the projects
        Dim ProgressCounter As Integer = 0
        ' Each filter below wraps the query without running it. Nothing is read until the For
        ' Each, and with no filter set every project is visited, including completed ones when
        ' chkCompleted is checked.
        Using ProjectsList As New ProjectManager()

            ' Sort and filter projects
            Dim myProjects = If(chkCompleted.Checked, (From x As Project In ProjectsList Select x), _
                    From x As Project In ProjectsList Where Not x.Completed)

            If cboProject.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.DescriptionID = cboProject.SelectedValue
            End If

            If cboCompanyName.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.ContactID = cboCompanyName.SelectedValue
            End If

            If cboYear.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.Year = cboYear.SelectedItem
            End If

            If cboProjectStaff.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.EmployeeID = cboProjectStaff.SelectedValue
            End If

            If cboStatus.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.CurrentStatusID = cboStatus.SelectedValue
            End If

            ' The progress call sends the counter before it is increased, so with 40 projects the
            ' display moves from 0 up to 39 out of 40.
            For Each p As Project In myProjects

                ' Update Progress Bar
                Utility.DisplayProgress("Generating Form Letters...", myProjects.Count(), ProgressCounter)
                ProgressCounter = ProgressCounter + 1

                ' Validate Project Completion
                If p.Completed And Not chkCompleted.Checked Then
                    Continue For
                End If
                ' Filter on the status staff
                If Not InFilter(p) Then
                    Continue For
                End If


                ' Filter on contact selections
                If ContactList.Contains(p.ContactID) Then
                    ' Get Contact
                    Dim c As Contact = ContactList.GetContact(p.ContactID)
                    If c Is Nothing Then
                        Continue For
                    End If

                    ' Filter out 'personal appointment', etc contactlist
                    If c.CompanyName = "(Unspecified)" Or c.CompanyName = "Personal Appointment" Then
                        Continue For
                    End If

                    ' Filter by contact and entity type
                    If Not NoFiltersSelected() AndAlso Not InFilter(c) Then
                        Continue For
                    End If

                    ' The template is created before the letter search. It is added to the list
                    ' only when a letter with the selected ID is found.
                    Dim letterTemplate As New FormLetterTemplate()

                    ' Get Template Data
                    For Each fl As FormLetter In FormLetters
                        ' Exit For below stops at the first letter with the selected ID, so each
                        ' project adds at most one template.
                        If fl.FormLetterID = cboFormLetter.SelectedValue Then

                            ' Load Letter
                            letterTemplate.ContactID = c.ContactID
                            letterTemplate.FormLetterType = LinqLayer.FormLetter.Form_Letter_Type.Project

                            ' The stored body has the date, and when chosen the address, inserted
                            ' before the letter text.
                            letterTemplate.Body = GetBodySection(c, fl.Body)
                            letterTemplate.Title = fl.Title

                            ' Assign Related Appointment Employee names
                            letterTemplate.EmployeeName = GetEmployeeName(c.AssignedEmpID)

                            ' Add Signatures
                            If fl.UseStaffSignatures Then
                                letterTemplate.SignatureGraphic = FormLetterTemplate.GetStaffSignatureGraphic(c.ContactID)
                                letterTemplate.Signature = FormLetterTemplate.GetStaffSignature(c.ContactID)
                            Else
                                letterTemplate.Signature = fl.Signature

                                If Not fl.SignatureGraphic Is Nothing Then
                                    letterTemplate.SignatureGraphic = fl.SignatureGraphic
                                Else
                                    ' Is there a file in this path?
                                    Dim appPath As New DirectoryInfo(My.Computer.FileSystem.CurrentDirectory())
                                    ' The path is built from the process's current directory, not
                                    ' the executable's folder.
                                    Dim file As New FileInfo(appPath.FullName & "\fl" & fl.FormLetterID & ".png")

                                    If file.Exists Then

                                        ' Assign?
                                        If letterTemplate.SignatureGraphic Is Nothing Then
                                            letterTemplate.SignatureGraphic = Image.FromFile(file.FullName)
                                        End If
                                    Else
                                        letterTemplate.SignatureGraphic = FormLetterTemplate.CreateEmptyImage()
                                    End If
                                End If
                            End If

                            ' Add Letterhead
                            letterTemplate.PrintOnLetterhead = fl.PrintOnLetterhead
                            ' A letter without a letterhead image gets one generated from text, so
                            ' LetterheadGraphic is always set for full letters.
                            If fl.UseLetterheadGraphic Then
                                letterTemplate.LetterheadGraphic = FormLetterTemplate.GetLetterheadGraphic()
                            Else
                                letterTemplate.LetterheadGraphic = FormLetterTemplate.CreateLetterheadFromText()
                            End If

                            ' Add Addresses
                            letterTemplate.PrintAddrLine2OnSecondLine = True
                            letterTemplate.Address1 = c.AddressLine1
                            letterTemplate.Address2 = c.AddressLine2
                            letterTemplate.City = c.City
                            letterTemplate.State = c.StateName
                            letterTemplate.Zip = c.ZipCode
                            letterTemplate.CompanyName = c.CompanyName

                            ' Add my Company Info
                            Using TargetDataset As New MyCompany()
                                letterTemplate.MyCompanyName = TargetDataset.MyCompany1.CompanyName
                                letterTemplate.MyAddress1 = TargetDataset.MyCompany1.AddressLine1
                                letterTemplate.MyAddress2 = TargetDataset.MyCompany1.AddressLine2
                                letterTemplate.MyCity = TargetDataset.MyCompany1.City
                                letterTemplate.MyState = TargetDataset.MyCompany1.State
                                letterTemplate.MyZip = TargetDataset.MyCompany1.Zip

                                ' The footer text is loaded as RTF when it parses and as plain
                                ' text when it doesn't; in both cases Footer receives RTF from the
                                ' box.
                                If chkPrintFooter.Checked Then
                                    Using rtb As New RichTextBox()
                                        Try
                                            rtb.Rtf = TargetDataset.MyCompany1.InvoiceBodyPageFooter
                                        Catch ex As Exception
                                            rtb.Text = TargetDataset.MyCompany1.InvoiceBodyPageFooter
                                        End Try

                                        letterTemplate.Footer = rtb.Rtf
                                    End Using
                                End If

                            End Using

                            ' See if any merge fields are specified
                            letterTemplate.ReplaceMergeFieldData(c.ContactID, p)

                            ' Add to collection
                            letterList.Add(letterTemplate)

                            ' Records the latest template for the report choice in the print and
                            ' preview handlers.
                            template = letterTemplate
                            Exit For
                        End If
                    Next
                End If
            Next
        End Using

        ' Hide Progress
        Utility.HideProgress()

        ' Restore Cursor
        Me.Cursor = Cursors.Default

        Return letterList
    End Function

    ''' <summary>
    ''' Uses the same contact setup, project filters and contact filters as GetFormLetters, but
    ''' fills only titles, addresses, employee names and company data. It has no body, signature,
    ''' letterhead or merge step, so a filtering change must be made in both functions to keep
    ''' labels and letters in step.
    ''' </summary>
    Private Function GetLabels() As ArrayList
        ' An array containing a collection of FormLetterTemplate objects
        Dim letterList As New ArrayList()

        Utility.DisplayProgress("Generating Form Letters...", 100, 0)

        Me.Cursor = Cursors.WaitCursor

        ' Validate Contact Selections
        If cboCompanyName.SelectedIndex <> -1 Then
            ContactList = New ContactManager(CInt(cboCompanyName.SelectedValue), ContactManager.ID_Type.ContactID, -1)
        ElseIf ContactList.Count = 0 Then
            ContactList = New ContactManager(True, -1)
        End If

        ' Get the projects
        Dim ProgressCounter As Integer = 0
        Using ProjectsList As New ProjectManager()

            ' Sort and filter projects
            Dim myProjects = If(chkCompleted.Checked, (From x As Project In ProjectsList Select x), _
                    From x As Project In ProjectsList Where Not x.Completed)

            If cboProject.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.DescriptionID = cboProject.SelectedValue
            End If

            If cboCompanyName.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.ContactID = cboCompanyName.SelectedValue
            End If

            If cboYear.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.Year = cboYear.SelectedItem
            End If

            If cboProjectStaff.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.EmployeeID = cboProjectStaff.SelectedValue
            End If

            If cboStatus.SelectedIndex <> -1 Then
                myProjects = From proj As Project In myProjects _
                            Where proj.CurrentStatusID = cboStatus.SelectedValue
            End If

            For Each p As Project In myProjects

                ' Update Progress Bar
                Utility.DisplayProgress("Generating Form Letters...", myProjects.Count(), ProgressCounter)
                ProgressCounter = ProgressCounter + 1

                ' Validate Project Completion
                If p.Completed And Not chkCompleted.Checked Then
                    Continue For
                End If
                ' Filter on the status staff
                If Not InFilter(p) Then
                    Continue For
                End If

                ' Filter on contact selections
                If ContactList.Contains(p.ContactID) Then
                    ' Get Contact
                    Dim c As Contact = ContactList.GetContact(p.ContactID)
                    If c Is Nothing Then
                        Continue For
                    End If

                    ' Filter out 'personal appointment', etc contactlist
                    If c.CompanyName = "(Unspecified)" Or c.CompanyName = "Personal Appointment" Then
                        Continue For
                    End If

                    ' Filter by contact and entity type
                    If Not NoFiltersSelected() AndAlso Not InFilter(c) Then
                        Continue For
                    End If

                    Dim letterTemplate As New FormLetterTemplate()

                    ' Get Template Data
                    For Each fl As FormLetter In FormLetters
                        If fl.FormLetterID = cboFormLetter.SelectedValue Then

                            ' Load Letter
                            letterTemplate.ContactID = c.ContactID
                            letterTemplate.FormLetterType = LinqLayer.FormLetter.Form_Letter_Type.Project

                            letterTemplate.Title = fl.Title

                            ' Assign Related Appointment Employee names
                            letterTemplate.EmployeeName = GetEmployeeName(c.AssignedEmpID)

                            ' Add Addresses
                            letterTemplate.PrintAddrLine2OnSecondLine = True
                            letterTemplate.Address1 = c.AddressLine1
                            letterTemplate.Address2 = c.AddressLine2
                            letterTemplate.City = c.City
                            letterTemplate.State = c.StateName
                            letterTemplate.Zip = c.ZipCode

                            ' Envelopes also ask for the city, state and ZIP line inside the
                            ' address block.
                            If optEnvelopes.Checked Then
                                letterTemplate.PrintAddrLine2OnSecondLine = True
                                letterTemplate.PrintCityStZipInAddress = True
                            End If

                            letterTemplate.CompanyName = c.CompanyName

                            ' Add my Company Info
                            Using TargetDataset As New MyCompany()
                                letterTemplate.MyCompanyName = TargetDataset.MyCompany1.CompanyName
                                letterTemplate.MyAddress1 = TargetDataset.MyCompany1.AddressLine1
                                letterTemplate.MyAddress2 = TargetDataset.MyCompany1.AddressLine2
                                letterTemplate.MyCity = TargetDataset.MyCompany1.City
                                letterTemplate.MyState = TargetDataset.MyCompany1.State
                                letterTemplate.MyZip = TargetDataset.MyCompany1.Zip

                                ' The footer check is disabled for every label option but keeps
                                ' whatever state it had, so its current value still decides
                                ' whether a footer is loaded.
                                If chkPrintFooter.Checked Then
                                    Using rtb As New RichTextBox()
                                        Try
                                            rtb.Rtf = TargetDataset.MyCompany1.InvoiceBodyPageFooter
                                        Catch ex As Exception
                                            rtb.Text = TargetDataset.MyCompany1.InvoiceBodyPageFooter
                                        End Try

                                        letterTemplate.Footer = rtb.Rtf
                                    End Using
                                End If

                            End Using

                            ' Add to collection
                            letterList.Add(letterTemplate)

                            template = letterTemplate
                            Exit For
                        End If
                    Next
                End If
            Next
        End Using

        ' Hide Progress
        Utility.HideProgress()

        ' Restore Cursor
        Me.Cursor = Cursors.Default

        Return letterList
    End Function

    ''' <summary>
    ''' Returns the letter RTF with text inserted at the top. Each insertion goes at position 0, so
    ''' the date, inserted last, ends up above the address. The address is added only for standard
    ''' letters with chkPrintAddress checked.
    ''' </summary>
    Private Function GetBodySection(ByVal Contact As Contact, ByVal Body As String) As String
        Dim retVal As String = Body

        Using rtb As New RichTextBox()
            rtb.Rtf = retVal

            ' Calculate address section
            If chkPrintAddress.Checked AndAlso optStandardLetter.Checked Then
                Dim addr As String = ""

                Dim cityline As String

                ' Each address line is added only when it is not empty, so blank lines do not
                ' leave gaps in the block.
                If Contact.PrintAs <> "" Then
                    addr = addr & Contact.PrintAs + vbNewLine
                End If

                If Contact.AddressLine1 <> "" Then
                    addr = addr & Contact.AddressLine1 + vbNewLine
                End If

                If Contact.AddressLine2 <> "" Then
                    addr = addr & Contact.AddressLine2 + vbNewLine
                End If

                If Contact.AddressLine3 <> "" Then
                    addr = addr & Contact.AddressLine3 + vbNewLine
                End If

                ' With city, state and ZIP all empty the format gives ", ", which trims to "," and
                ' is skipped. With only a ZIP of 12345 the line is ",  12345" and is kept.
                cityline = String.Format("{0}, {1} {2}", Contact.City, Contact.StateName, Contact.ZipCode)
                If Trim(cityline) <> "," Then
                    addr = addr & cityline
                End If

                ' Two line breaks leave a blank line between the address and the date, and between
                ' the address and the letter text.
                addr = addr & vbNewLine + vbNewLine

                rtb.SelectionStart = 0
                rtb.SelectionLength = 0
                rtb.SelectedText = addr
            End If

            ' Print As date
            rtb.SelectionStart = 0
            rtb.SelectionLength = 0
            ' The format gives the full month name, the day without padding and a four-digit year,
            ' followed by a blank line.
            rtb.SelectedText = dtpPrintAs.Value.ToString("MMMM d, yyyy") & vbNewLine + vbNewLine

            retVal = rtb.Rtf
        End Using

        Return retVal
    End Function

    ''' <summary>
    ''' Returns the FullName of the first employee yielded by a manager built from the ID, or an
    ''' empty string when it yields none.
    ''' </summary>
    Private Function GetEmployeeName(ByVal EmployeeID As Integer) As String
        Dim retVal As String = ""

        Using Emp As New EmployeeManager(EmployeeID)
            For Each e As Employee In Emp
                retVal = e.FullName

                Exit For
            Next
        End Using

        Return retVal
    End Function
End Class
