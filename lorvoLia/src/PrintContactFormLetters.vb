' Builds client-services form letters, mailing labels and envelopes for a chosen set of contacts,
' then prints, previews or emails them. The contact set lives in ContactList and is filled in one
' of three ways: a single company from the name filter, a hand-picked list from the SelectClients
' dialog, or the contacts matching the checked service boxes. Each of these paths disables the
' controls of the others. GetFormLetters and GetLabels sort and filter ContactList, build one
' FormLetterTemplate per contact and keep the last one in the template field; the print and
' preview handlers check that field before passing the list to a Crystal Reports document. On
' closing, the form either shows the editor form again or disposes it, depending on
' CloseEventHandled and Utility.CloseOnEditorOnly.
Option Explicit On

Imports System.IO
Public Class PrintContactFormLetters

#Region " Events Declared "
    ' Event sent to the parent display form to close this form
    Public Event CloseWindow()
    Public Event ExitApplication()
#End Region
#Region " Data Definition "
    ''' <summary>
    ''' Contacts the letters are built for. The company filter, the SelectClients dialog or the
    ''' service checkboxes fill it, and it is replaced whole when the user agrees to take every
    ''' contact.
    ''' </summary>
    Private _ContactList As New LinqLayer.ContactManager(New Object())
    ''' <summary>
    ''' Source of the company-name dropdown. Only a sorted copy is bound, so later additions to or
    ''' removals from this manager do not reach the dropdown.
    ''' </summary>
    Private _ContactNameList As New LinqLayer.ContactNameManager(True)
    ''' <summary>
    ''' Form letters limited to the client-services type. They are bound to the letter dropdown,
    ''' whose selected item supplies the title, body and signature.
    ''' </summary>
    Private _FormLetters As New LinqLayer.FormLetterManager(LinqLayer.FormLetter.Form_Letter_Type.Client_Services)
    Private _MyCompany As New LinqLayer.MyCompany
    ''' <summary>
    ''' Last letter built by GetFormLetters or GetLabels. Print and preview refuse to run while it
    ''' is Nothing, and they read its PrintOnLetterhead to pick the layout.
    ''' </summary>
    Private template As FormLetterTemplate
    ''' <summary>
    ''' Set to True only by the edit button before it closes the form, so FormClosing leaves the
    ''' editor as that button left it.
    ''' </summary>
    Private CloseEventHandled As Object = False
    ''' <summary>
    ''' Backing field for EditorForm. Read it through the property, so that a missing or disposed
    ''' editor is replaced.
    ''' </summary>
    Private _EditorForm As HomeEditorForm
#End Region
#Region " Constructors "
    ''' <summary>
    ''' Default constructor. It binds every dropdown to a sorted list, makes the first company
    ''' record current and leaves all four filters with no selection.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Utility.DisplayProgress("Please Wait...", 100, 0)

        Dim contactTypeMgr As New LinqLayer.ContactTypeManager()
        Dim etm As New LinqLayer.EntityTypeManager
        Dim pm As New LinqLayer.ProfessionManager(True)


        ' Sorting here orders the letter dropdown by title; the other constructor binds the
        ' manager unsorted.
        FormLetterSource.DataSource = (From i In FormLetters Order By i.Title).ToList()
        ContactSource.DataSource = (From i In ContactNameList Order By i.Name).ToList()
        ContactTypeSource.DataSource = (From i In contactTypeMgr Order By i.Description).ToList()
        EntityTypeSource.DataSource = (From i In etm Order By i.Description).ToList()
        ProfessionSource.DataSource = (From i In pm Order By i.Description).ToList()
        ' MyCompanySource binds to the single company record, and MoveFirst makes it current for
        ' any bound controls.
        MyCompanySource.DataSource = MyCompany.MyCompany1
        MyCompanySource.MoveFirst()
        CloseEventHandled = False

        ' Index -1 means no filter. GetFormLetters and GetLabels test for it before adding a Where
        ' clause.
        filterCompanyName.SelectedIndex = -1
        filterContactType.SelectedIndex = -1
        filterEntityType.SelectedIndex = -1
        filterProfession.SelectedIndex = -1
        ' Index 0 of cboPrintBy sorts letters by company name; any other index sorts them by the
        ' print-as name.
        cboOptEnvelopType.SelectedIndex = 0
        cboPrintBy.SelectedIndex = 0
        ' If this changes the checked state, it raises PrintOption_CheckedChanged, which lays out
        ' the controls for a standard letter.
        optPrintStandard.Checked = True
        Utility.HideProgress()
    End Sub

    ''' <summary>
    ''' Variant that takes a ShowOnly flag. The flag is converted with CBool, so it must be a value
    ''' that converts to Boolean.
    ''' </summary>
    Public Sub New(ByVal ShowOnly As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Utility.DisplayProgress("Please Wait...", 100, 0)

        Dim contactTypeMgr As New LinqLayer.ContactTypeManager()
        Dim etm As New LinqLayer.EntityTypeManager
        Dim pm As New LinqLayer.ProfessionManager(True)


        FormLetterSource.DataSource = FormLetters
        ContactSource.DataSource = (From i In ContactNameList Order By i.Name).ToList()
        ContactTypeSource.DataSource = (From i In contactTypeMgr Order By i.Description).ToList()
        EntityTypeSource.DataSource = (From i In etm Order By i.Description).ToList()
        ProfessionSource.DataSource = (From i In pm Order By i.Description).ToList()
        MyCompanySource.DataSource = MyCompany.MyCompany1
        MyCompanySource.MoveFirst()
        CloseEventHandled = False

        filterCompanyName.SelectedIndex = -1
        filterContactType.SelectedIndex = -1
        filterEntityType.SelectedIndex = -1
        filterProfession.SelectedIndex = -1
        cboOptEnvelopType.SelectedIndex = 0
        cboPrintBy.SelectedIndex = 0
        optPrintStandard.Checked = True

        ' With CloseOnEditorOnly False, FormClosing closes and disposes the editor instead of
        ' showing it again.
        If CBool(ShowOnly) = True Then
            ' Don't show the editor form
            Utility.CloseOnEditorOnly = False
        End If


        Utility.HideProgress()
    End Sub
#End Region
#Region " Form Load Event "
    Private Sub PrintContactFormLetters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Showing the form binds the filter boxes again, and they select their first row (seen
        ' under Mono). The contact that selection put in the list is dropped and every filter
        ' starts unset, as the constructor left them.
        ContactList.Clear()
        Utility.ClearSelection(filterCompanyName, filterContactType, filterEntityType, filterProfession)
    End Sub
#End Region
#Region " Form CLosing Event "
    ''' <summary>
    ''' Runs on every close unless the edit button has already dealt with the editor. It then either
    ''' shows the editor again or shuts it down.
    ''' </summary>
    Private Sub PrintContactFormLetters_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not CloseEventHandled Then
            If Utility.CloseOnEditorOnly Then    ' Keep the variable set, since it is launch from the edit screen.

                ' Opacity is forced to 1 so the editor shows fully, whatever opacity it was left
                ' at.
                EditorForm.Show()
                EditorForm.Opacity = 1

            Else      ' Close the Editor Form completely after the letters have been printed or emailed.

                ' A failure while closing the editor is swallowed so that Dispose still runs and
                ' this form can finish closing.
                Try
                    EditorForm.Close()
                Catch ex As Exception

                End Try

                ' EditorForm creates a new editor when none exists or the old one is disposed, so
                ' this may dispose a fresh instance that was never shown.
                EditorForm.Dispose()
            End If
        End If
    End Sub
#End Region
#Region " Property Declarations "
    ''' <summary>
    ''' Creates the editor on first use and replaces it once it is disposed, so Get always returns a
    ''' usable instance. The setter can still store Nothing, which the next Get replaces.
    ''' </summary>
    Public Property EditorForm() As HomeEditorForm
        Get
            If _EditorForm Is Nothing Then
                _EditorForm = New HomeEditorForm
            ElseIf _EditorForm.IsDisposed Then
                _EditorForm = New HomeEditorForm
            End If

            Return _EditorForm
        End Get
        Set(ByVal value As HomeEditorForm)
            _EditorForm = value
        End Set
    End Property
    ''' <summary>
    ''' The setter lets GetFormLetters and GetLabels swap in the all-contacts manager. Sorting and
    ''' filtering always read whatever is stored here.
    ''' </summary>
    Public Property ContactList() As LinqLayer.ContactManager
        Get
            Return _ContactList
        End Get
        Set(ByVal value As LinqLayer.ContactManager)
            _ContactList = value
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
    Public Property MyCompany() As LinqLayer.MyCompany
        Get
            Return _MyCompany
        End Get
        Set(ByVal value As LinqLayer.MyCompany)
            _MyCompany = value
        End Set
    End Property
    Public Property ContactNameList() As LinqLayer.ContactNameManager
        Get
            Return _ContactNameList
        End Get
        Set(ByVal value As LinqLayer.ContactNameManager)
            _ContactNameList = value
        End Set
    End Property
    ''' <summary>
    ''' Each typed filter property returns Nothing both when nothing is selected and when the
    ''' selected item is not of the expected type.
    ''' </summary>
    Public ReadOnly Property ContactFilter() As LinqLayer.Contact
        Get
            Return TryCast(filterCompanyName.SelectedItem, LinqLayer.Contact)
        End Get
    End Property
    Public ReadOnly Property EntityTypeFilter() As LinqLayer.EntityType
        Get
            Return TryCast(filterEntityType.SelectedItem, LinqLayer.EntityType)
        End Get
    End Property
    Public ReadOnly Property ContactTypeFilter() As LinqLayer.ContactType
        Get
            Return TryCast(filterContactType.SelectedItem, LinqLayer.ContactType)
        End Get
    End Property
    Public ReadOnly Property ProfessionFilter() As LinqLayer.Profession
        Get
            Return TryCast(filterProfession.SelectedItem, LinqLayer.Profession)
        End Get
    End Property
#End Region

#Region " Filter Control Events "
    ''' <summary>
    ''' Picking a company makes it the only contact in ContactList and turns off service filtering,
    ''' since the two ways of choosing contacts exclude each other.
    ''' </summary>
    Private Sub filterCompanyName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filterCompanyName.SelectedIndexChanged

        ' The selected item becomes Nothing when the selection is cleared, for example by
        ' SelectedIndex = -1 in the service handler or by ClearSelection.
        If filterCompanyName.SelectedItem Is Nothing Then
            ' This catches a rollback scenario.
            If ContactList.Count = 0 Then
                ' The services come back only if nothing else put contacts in the list; a list
                ' from SelectClients keeps them disabled.
                grpClientServices.Enabled = True
            End If
            Exit Sub
        End If
        ' Add the selected Item to the Contact List
        ContactList.Clear()
        ' The item is read as a ContactName, so the dropdown must hold ContactNameList entries;
        ' the cast throws otherwise.
        Dim cn As LinqLayer.ContactName = CType(filterCompanyName.SelectedItem, LinqLayer.ContactName)
        ContactList.AddContact(cn.ContactID)
        ' Disable the Service Selections
        csAccounting.Checked = False
        csEstimates.Checked = False
        csMarketing.Checked = False
        csOrganizer.Checked = False
        csPayroll.Checked = False
        csPersonal.Checked = False
        csSalesTax.Checked = False
        csTax.Checked = False
        csUD1.Checked = False
        csUD2.Checked = False
        csUD3.Checked = False
        csUD4.Checked = False
        csUD5.Checked = False
        csUD6.Checked = False
        csUD7.Checked = False
        csUD8.Checked = False
        grpClientServices.Enabled = False
    End Sub

    Private Sub filterProfession_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filterProfession.SelectedIndexChanged
    End Sub

    Private Sub filterEntityType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filterEntityType.SelectedIndexChanged
    End Sub

    Private Sub filterContactType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles filterContactType.SelectedIndexChanged
    End Sub
#End Region
#Region " Option Control Events "
    ''' <summary>
    ''' Both the newly checked and the newly cleared radio button raise CheckedChanged. Only the
    ''' checked one changes the layout, and it is matched by control name.
    ''' </summary>
    Private Sub PrintOption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrint5160.CheckedChanged, optPrint5161.CheckedChanged, optPrintEnvelopes.CheckedChanged, optPrintStandard.CheckedChanged, optPrintWindow.CheckedChanged
        Dim reportOption As RadioButton

        reportOption = TryCast(sender, RadioButton)
        If reportOption Is Nothing Then
            ' Do nothing this was called in error
        Else
            ' Skips the event from the button being cleared, so the layout is not applied twice
            ' for one click.
            If Not reportOption.Checked Then Exit Sub
            Select Case reportOption.Name
                ' Label layouts hide every letter option, the date, the letter list and email,
                ' because labels carry only addresses.
                Case optPrint5160.Name
                    grpOptions.Visible = False
                    cboOptEnvelopType.Visible = False
                    lblEnvelopeType.Visible = False
                    grpOrientation.Visible = False
                    dtpPrintAsDate.Visible = False
                    grpFormLetters.Visible = False
                    cmdEmail.Visible = False
                    lblRptTitle.Text = "Avery 5160 Mailing Labels"
                    lblRptDesc.Text = "Mailing labels for each letter, Size 1 x 2 /58 inches"
                Case optPrint5161.Name
                    grpOptions.Visible = False
                    cboOptEnvelopType.Visible = False
                    lblEnvelopeType.Visible = False
                    grpOrientation.Visible = False
                    dtpPrintAsDate.Visible = False
                    grpFormLetters.Visible = False
                    cmdEmail.Visible = False
                    lblRptTitle.Text = "Avery 5161 Mailing Labels"
                    lblRptDesc.Text = "Mailing labels for each letter, size 1 x 4 inches"
                ' Envelopes show the options group with envelope type and orientation, but no date
                ' and no letter choice.
                Case optPrintEnvelopes.Name
                    grpOptions.Visible = True
                    cboOptEnvelopType.Visible = True
                    lblEnvelopeType.Visible = True
                    grpOrientation.Visible = True
                    dtpPrintAsDate.Visible = False
                    grpFormLetters.Visible = False
                    cmdEmail.Visible = False
                    lblRptTitle.Text = "Envelopes"
                    lblRptDesc.Text = "A standard business size envelope for each Client Letter"
                ' Standard letters show the date and the letter list, and this is the only layout
                ' that offers email.
                Case optPrintStandard.Name
                    grpOptions.Visible = True
                    cboOptEnvelopType.Visible = False
                    lblEnvelopeType.Visible = False
                    grpOrientation.Visible = False
                    dtpPrintAsDate.Visible = True
                    grpFormLetters.Visible = True
                    cmdEmail.Visible = True
                    lblRptTitle.Text = "Standard Letter"
                    lblRptDesc.Text = "A Form Letter that goes into a standard business envelope"
                ' Window letters use the standard layout except that email is hidden.
                Case optPrintWindow.Name
                    grpOptions.Visible = True
                    cboOptEnvelopType.Visible = False
                    lblEnvelopeType.Visible = False
                    grpOrientation.Visible = False
                    dtpPrintAsDate.Visible = True
                    grpFormLetters.Visible = True
                    cmdEmail.Visible = False
                    lblRptTitle.Text = "Window Letter"
                    lblRptDesc.Text = "A Form Letter that goes into a window envelope"

            End Select
        End If

    End Sub
#End Region
#Region " Service Selection Logic "
    ' Disable and select the Company Name when ever a SERVICE is selected
    ' restore the Company name, and drop the contacts the SERVICES chose, when ever no SERVICES are selected.
    Private Sub ClientServiceSelectionChanged() Handles csAccounting.CheckedChanged, csEstimates.CheckedChanged, csMarketing.CheckedChanged, csOrganizer.CheckedChanged, csPayroll.CheckedChanged, csPersonal.CheckedChanged, csSalesTax.CheckedChanged, csTax.CheckedChanged, csUD1.CheckedChanged, csUD2.CheckedChanged, csUD3.CheckedChanged, csUD4.CheckedChanged, csUD5.CheckedChanged, csUD6.CheckedChanged, csUD7.CheckedChanged, csUD8.CheckedChanged

        ' Becomes True if any of the sixteen service boxes is checked.
        Dim isChecked As Boolean = False

        If csAccounting.Checked Then
            isChecked = True
        End If
        If csEstimates.Checked Then
            isChecked = True
        End If
        If csMarketing.Checked Then
            isChecked = True
        End If
        If csOrganizer.Checked Then
            isChecked = True
        End If
        If csPayroll.Checked Then
            isChecked = True
        End If
        If csPersonal.Checked Then
            isChecked = True
        End If
        If csSalesTax.Checked Then
            isChecked = True
        End If
        If csTax.Checked Then
            isChecked = True
        End If
        If csUD1.Checked Then
            isChecked = True
        End If
        If csUD2.Checked Then
            isChecked = True
        End If
        If csUD3.Checked Then
            isChecked = True
        End If
        If csUD4.Checked Then
            isChecked = True
        End If
        If csUD5.Checked Then
            isChecked = True
        End If
        If csUD6.Checked Then
            isChecked = True
        End If
        If csUD7.Checked Then
            isChecked = True
        End If
        If csUD8.Checked Then
            isChecked = True
        End If
        ' Services and the company filter exclude each other: while any service is checked, the
        ' company choices are locked and cleared.
        If isChecked Then
            ' Build a contact list based on the selected services
            filterCompanyName.Enabled = False
            ' Clearing the company selection raises filterCompanyName_SelectedIndexChanged with no
            ' item, and that handler returns early.
            filterCompanyName.SelectedIndex = -1
            cmdFilterCompany.Enabled = False
            ' Arguments are positional and follow GetFromFilter's order (Estimates, Organizer,
            ' Payroll, SalesTax, Accounting, Tax, Personal, Marketing, then UD1 to UD8), not the
            ' order in which the boxes are tested above. Reordering them would pass flags to the
            ' wrong services.
            ContactList.GetFromFilter( _
                    csEstimates.Checked, _
                    csOrganizer.Checked, _
                    csPayroll.Checked, _
                    csSalesTax.Checked, _
                    csAccounting.Checked, _
                    csTax.Checked, _
                    csPersonal.Checked, _
                    csMarketing.Checked, _
                    csUD1.Checked, _
                    csUD2.Checked, _
                    csUD3.Checked, _
                    csUD4.Checked, _
                    csUD5.Checked, _
                    csUD6.Checked, _
                    csUD7.Checked, _
                    csUD8.Checked)
        Else
            filterCompanyName.Enabled = True
            cmdFilterCompany.Enabled = True
            ' After this clear, the next letter or label run finds an empty list and offers to use
            ' all contacts.
            ContactList.Clear()
        End If
    End Sub
#End Region
#Region " Select Company CLick "
    ''' <summary>
    ''' SelectClients receives ContactList itself and edits it in place. The form reads the result
    ''' after the modal dialog closes.
    ''' </summary>
    Private Sub cmdFilterCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFilterCompany.Click
        Dim selClt As New SelectClients(ContactList)
        selClt.ShowDialog()

        ' The handler is detached while clearing so that emptying the dropdown does not run the
        ' company-selection logic against the list the dialog just built.
        RemoveHandler filterCompanyName.SelectedIndexChanged, AddressOf filterCompanyName_SelectedIndexChanged
        Utility.ClearSelection(filterCompanyName)
        AddHandler filterCompanyName.SelectedIndexChanged, AddressOf filterCompanyName_SelectedIndexChanged
        ' A non-empty picked list locks out both the company dropdown and the services; an empty
        ' list restores both.
        If ContactList.Count > 0 Then
            filterCompanyName.Enabled = False
            grpClientServices.Enabled = False
        Else
            filterCompanyName.Enabled = True
            grpClientServices.Enabled = True
        End If
    End Sub
#End Region
#Region " Edit Form Letter on Click "
    ''' <summary>
    ''' CloseEventHandled is set before Close, so FormClosing neither shows again nor disposes the
    ''' editor shown here.
    ''' </summary>
    Private Sub cmdEditFormLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditFormLetter.Click
        EditorForm.Show()
        EditorForm.Opacity = 1
        CloseEventHandled = True
        Me.Close()
    End Sub
#End Region
#Region " Email Click "
    ''' <summary>
    ''' Emails one letter per contact through a mail client started by COM automation. The To
    ''' address comes from the contact, and a letter without an address is shown for the user to
    ''' finish instead of being sent.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmail.Click
        ' GetFormLetters may prompt for all contacts. It returns an empty list when the prompt is
        ' declined or no letter is selected.
        Dim templates As ArrayList = GetFormLetters()
        If templates.Count = 0 Then
            MsgBox("There is no data for this report", MsgBoxStyle.Information, "No Data")
        Else
            Try
                ' If Outlook cannot be created, CreateObject throws rather than returning Nothing.
                ' The Catch below shows the error instead of the completion message.
                Dim olApp As Object = CreateObject("Outlook.Application")
                If olApp Is Nothing Then
                    MsgBox("You must have Microsoft Outlook 2003 or newer installed in order to email form letters.", MsgBoxStyle.Information, "No Outlook Detected")
                    Exit Sub
                End If
                Dim olNS As Object = olApp.GetNamespace("MAPI")
                ' The first letter is previewed for approval; declining it stops the run before
                ' any message is created.
                If Not Utility.AcceptsTestLetter(CType(templates(0), FormLetterTemplate)) Then
                    Exit Sub
                End If
                ' The Accept Test Letter will preview the first letter to see if 
                ' it is acceptable for mass-mailing.
                Dim letters As Integer = 0
                For Each letter As FormLetterTemplate In templates
                    letters += 1
                    ' The counter runs from 1 to templates.Count, so the progress reaches its
                    ' total on the last message.
                    Utility.DisplayProgress("Emailing Letters...", templates.Count, letters)
                    Dim message As Object
                    message = olApp.CreateItem(0)

                    ' Fill the letters
                    Using rtf As New RichTextBox()
                        ' The members of message resolve by late binding, since it is typed
                        ' Object.
                        message.To = Utility.GetEmailAddress(letter.ContactID)
                        message.Subject = letter.Title

                        ' The body is stored as RTF. Loading it into a RichTextBox and reading
                        ' Text gives the plain-text mail body.
                        rtf.Rtf = letter.Body
                        message.Body = rtf.Text
                        message.Body += vbNewLine & vbNewLine
                        Try
                            ' A signature that is not valid RTF makes the Rtf assignment throw, so
                            ' the raw string is appended instead.
                            rtf.Rtf = letter.Signature
                            message.Body += rtf.Text
                        Catch ex As Exception
                            message.Body += letter.Signature
                        End Try
                    End Using

                    ' An empty address leaves the message open for editing instead of sending it.
                    If message.To = "" Then
                        message.Display()
                    Else
                        message.Send()

                    End If
                Next

            Catch ex As Exception
                ' Any failure ends the whole run. Messages already sent stay sent, and the
                ' completion message is skipped.
                Utility.HideProgress()
                MsgBox(ex.Message)
                Exit Sub
            End Try
            Utility.HideProgress()
            MsgBox("Emailing of Form Letters has Completed", MsgBoxStyle.Information, "Emailing Complete")


        End If

    End Sub
#End Region
#Region " Print Click "
    ''' <summary>
    ''' Chooses the records and a report layout from the checked print option, then prints without a
    ''' preview.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Dim letters As ArrayList = Nothing
            Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing
            ' Read the Print Options Property Settings and display preview
            If optPrint5160.Checked Then
                ' Label and envelope layouts take address-only records from GetLabels.
                letters = GetLabels()
                report = New AddrAvery5160
            ElseIf optPrint5161.Checked Then
                letters = GetLabels()
                report = New AddrAvery5161
            ElseIf optPrintEnvelopes.Checked Then
                letters = GetLabels()
                report = New no10Envelope
            ElseIf optPrintStandard.Checked Then
                letters = GetFormLetters()
                ' template holds the last letter built by the call just above. When it is Nothing
                ' or its PrintOnLetterhead is False, FormLetterLHSG is used; otherwise
                ' FormLetterNoLHSG is used.
                If template Is Nothing OrElse Not template.PrintOnLetterhead Then
                    report = New FormLetterLHSG
                Else
                    report = New FormLetterNoLHSG
                End If
            ElseIf optPrintWindow.Checked Then
                letters = GetFormLetters()
                report = New ApptWindowLetterRpt
            End If
            ' report stays Nothing only when no print option is checked.
            If report Is Nothing Then
                Exit Sub
            ElseIf letters Is Nothing Then
                ' A Nothing list, an empty list and an unset template all give the same No Data
                ' message. HideProgress and the cursor reset are needed here because
                ' GetFormLetters and GetLabels return early without doing them.
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
            ElseIf letters.Count = 0 Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
            ElseIf template Is Nothing Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
            Else
                Utility.HideProgress()
                Me.Cursor = Cursors.Default
                ' CrystalViewer1 receives the records as report data together with the report
                ' document, and PrintReport prints directly.
                Dim print As New CrystalViewer1(letters, report)
                print.PrintReport()
            End If
        Catch ex As Exception
            Utility.HideProgress()
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region " Preview Click "
    ''' <summary>
    ''' Uses the same selection and checks as cmdPrint_Click; the only difference is that the viewer
    ''' is shown modally as a preview.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreview.Click
        Try
            Dim letters As ArrayList = Nothing
            Dim report As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing
            ' Read the Print Options Property Settings and display preview
            If optPrint5160.Checked Then
                letters = GetLabels()
                report = New AddrAvery5160
            ElseIf optPrint5161.Checked Then
                letters = GetLabels()
                report = New AddrAvery5161
            ElseIf optPrintEnvelopes.Checked Then
                letters = GetLabels()
                report = New no10Envelope
            ElseIf optPrintStandard.Checked Then
                letters = GetFormLetters()
                If template Is Nothing OrElse Not template.PrintOnLetterhead Then
                    report = New FormLetterLHSG
                Else
                    report = New FormLetterNoLHSG
                End If
            ElseIf optPrintWindow.Checked Then
                letters = GetFormLetters()
                report = New ApptWindowLetterRpt
            End If
            If report Is Nothing Then
                Exit Sub
            ElseIf letters Is Nothing Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
            ElseIf letters.Count = 0 Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
            ElseIf template Is Nothing Then
                Utility.HideProgress()
                MsgBox("There is no data for this report.", MsgBoxStyle.Information, "No Data")
                Me.Cursor = Cursors.Default
            Else
                Utility.HideProgress()
                Me.Cursor = Cursors.Default
                Dim print As New CrystalViewer1(letters, report)
                print.ShowDialog()

            End If
        Catch ex As Exception
            Utility.HideProgress()
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region " Close Click "
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
#End Region
#Region " Get Form Letters "
    ''' <summary>
    ''' Builds one merged FormLetterTemplate per contact that passes the filters, using the letter
    ''' chosen in cboFormLetter. It returns an empty list if the user declines all contacts or no
    ''' letter is chosen.
    ''' </summary>
    Private Function GetFormLetters() As ArrayList
        Dim retVal As New ArrayList
        Dim count As Integer
        Dim query As IEnumerable(Of LinqLayer.Contact)
        Dim selectedTemplate As Object
        ' Progress and the wait cursor are reset only at the end. The early Returns leave them for
        ' the caller to reset.
        Utility.DisplayProgress("Generating Form Letters...", 100, 0)
        Me.Cursor = Cursors.WaitCursor

        ' An empty list offers every contact. Yes replaces ContactList through the property, so
        ' the full list stays for later runs and the prompt does not return while the list has
        ' contacts.
        If ContactList.Count = 0 Then
            Dim msg As String = "There are no contacts in your list. Do you wish to select ALL contacts?"
            If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Select All Contacts?") = MsgBoxResult.Yes Then
                ContactList = New LinqLayer.ContactManager(True, -1)
            Else
                Return retVal
            End If
        End If

#Region " Sort and Filter The Contact List "

        Dim sortedContacts As IOrderedEnumerable(Of LinqLayer.Contact)
        ' Ordering happens before filtering, and Where keeps order, so the chosen sort survives
        ' all the filters below.
        If cboPrintBy.SelectedIndex = 0 Then
            sortedContacts = From x In ContactList Order By x.CompanyName
        Else
            sortedContacts = From x In ContactList Order By x.PrintAs
        End If

        ' Only contacts with a positive ID pass.
        query = From item In sortedContacts Where item.ContactID > 0

        ' Each active dropdown adds a Where clause, so the filters combine with AND. SelectedValue
        ' is an Object, and the comparison is resolved by late binding.
        If filterCompanyName.SelectedIndex <> -1 Then
            query = From item In query Where item.ContactID = filterCompanyName.SelectedValue
        End If
        If filterContactType.SelectedIndex <> -1 Then
            query = From item In query Where item.ContactTypeID = filterContactType.SelectedValue
        End If
        If filterEntityType.SelectedIndex <> -1 Then
            query = From item In query Where item.EntityTypeID = filterEntityType.SelectedValue
        End If
        If filterProfession.SelectedIndex <> -1 Then
            query = From item In query Where item.ProfessionID = filterProfession.SelectedValue
        End If
        ' The group is disabled while a single company or a hand-picked list is in use, and then
        ' services are not filtered here. When it is enabled and a service is checked, a contact
        ' passes if at least one checked service is also flagged on it.
        If grpClientServices.Enabled AndAlso grpClientServices.Controls.OfType(Of CheckBox)().Any(Function(c) c.Checked) Then
            ' Example: with Tax and Payroll checked, a contact flagged only for Payroll passes,
            ' and a contact flagged for neither is dropped.
            query = From item In query Where _
                    (csAccounting.Checked And item.AccountingLabel) Or _
                    (csEstimates.Checked And item.EstimateLabel) Or _
                    (csMarketing.Checked And item.MarketingLabel) Or _
                    (csOrganizer.Checked And item.OrganizerLabel) Or _
                    (csPayroll.Checked And item.PayrollLabel) Or _
                    (csPersonal.Checked And item.PersonalLabel) Or _
                    (csSalesTax.Checked And item.SalesTaxReturnLabel) Or _
                    (csTax.Checked And item.TaxLabel) Or _
                    (csUD1.Checked And item.UD1Label) Or _
                    (csUD2.Checked And item.UD2Label) Or _
                    (csUD3.Checked And item.UD3Label) Or _
                    (csUD4.Checked And item.UD4Label) Or _
                    (csUD5.Checked And item.UD5Label) Or _
                    (csUD6.Checked And item.UD6Label) Or _
                    (csUD7.Checked And item.UD7Label) Or _
                    (csUD8.Checked And item.UD8Label)

        End If

        ' selectedTemplate is Object, so Body, Title and the other members used below are resolved
        ' at run time from whatever cboFormLetter holds.
        selectedTemplate = cboFormLetter.SelectedItem
        ' The contact query is only built at this point; returning here means it never runs.
        If selectedTemplate Is Nothing Then
            Return retVal
        End If

#End Region

#Region " Loop through the query Generating Form Letters "
        count = 0
        ' The query is deferred. Enumerating it runs the sort and every filter now, against the
        ' current state of the controls; query.Count in the progress call enumerates it again on
        ' each pass.
        For Each contactItem As LinqLayer.Contact In query


            ' For this Report Screen the Status is ignored
            Utility.DisplayProgress("Generating Form Letters...", query.Count, count)
            ' The count rises for skipped contacts too, so the progress still reaches its total
            ' when some contacts are skipped.
            count += 1
            ' Skip any personal names
            If contactItem.CompanyName = "(Unspecified)" Or contactItem.CompanyName = "Personal Appointment" Then
                ' Skip this entry
            Else
                ' Each letter is a new FormLetterTemplate, filled from the chosen letter, the
                ' contact and the company record.
                Dim LetterTemplate As New FormLetterTemplate
                LetterTemplate.FormLetterType = LinqLayer.FormLetter.Form_Letter_Type.Client_Services

                ' GetBodySection puts the date, and for standard letters optionally the address
                ' block, at the top of the body; merge fields are replaced later.
                LetterTemplate.Body = GetBodySection(contactItem, selectedTemplate.Body)

                ' Everything else is basically the same for both reports
                LetterTemplate.Title = selectedTemplate.Title
                LetterTemplate.EmployeeName = GetEmployeeName(contactItem.AssignedEmpID)
                ' Staff signatures are looked up per contact; otherwise the chosen letter's
                ' signature is reused for every contact.
                If selectedTemplate.UseStaffSignatures Then
                    LetterTemplate.SignatureGraphic = FormLetterTemplate.GetStaffSignatureGraphic(contactItem.ContactID)
                    LetterTemplate.Signature = FormLetterTemplate.GetStaffSignature(contactItem.ContactID)
                Else
                    LetterTemplate.Signature = selectedTemplate.Signature
                    If selectedTemplate.SignatureGraphic IsNot Nothing Then
                        LetterTemplate.SignatureGraphic = CType(selectedTemplate.SignatureGraphic, Image)
                    Else
                        ' Fallback signature image: a file named fl, then the letter's
                        ' FormLetterID, then .png, in the current directory. For FormLetterID 12
                        ' that is fl12.png; if the file is absent, an empty image is used.
                        Dim dir As New DirectoryInfo(My.Computer.FileSystem.CurrentDirectory)
                        Dim sigFile As New FileInfo(dir.FullName & "\fl" & selectedTemplate.FormLetterID & ".png")
                        If sigFile.Exists Then
                            If LetterTemplate.SignatureGraphic Is Nothing Then
                                LetterTemplate.SignatureGraphic = Image.FromFile(sigFile.FullName)
                            End If
                        Else
                            LetterTemplate.SignatureGraphic = FormLetterTemplate.CreateEmptyImage()
                        End If
                    End If
                End If
                LetterTemplate.PrintOnLetterhead = selectedTemplate.PrintOnLetterhead
                ' The letterhead is either the stored graphic or one built from text.
                If selectedTemplate.UseLetterheadGraphic Then
                    LetterTemplate.LetterheadGraphic = FormLetterTemplate.GetLetterheadGraphic
                Else
                    LetterTemplate.LetterheadGraphic = FormLetterTemplate.CreateLetterheadFromText
                End If

                LetterTemplate.PrintAddrLine2OnSecondLine = True
                LetterTemplate.Address1 = contactItem.AddressLine1
                LetterTemplate.Address2 = contactItem.AddressLine2
                LetterTemplate.City = contactItem.City
                LetterTemplate.State = contactItem.StateName
                LetterTemplate.Zip = contactItem.ZipCode
                LetterTemplate.CompanyName = contactItem.CompanyName
                LetterTemplate.ContactID = contactItem.ContactID

                ' The company record is loaded again for every letter and disposed once its fields
                ' are copied.
                Using mc As New LinqLayer.MyCompany()
                    LetterTemplate.MyCompanyName = mc.MyCompany1.CompanyName
                    LetterTemplate.MyAddress1 = mc.MyCompany1.AddressLine1
                    LetterTemplate.MyAddress2 = mc.MyCompany1.AddressLine2
                    LetterTemplate.MyCity = mc.MyCompany1.City
                    LetterTemplate.MyState = mc.MyCompany1.State
                    LetterTemplate.MyZip = mc.MyCompany1.Zip
                    ' The footer is stored as RTF either way. Valid RTF is loaded as it is;
                    ' anything else makes the Rtf assignment throw and is loaded as plain text.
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
                ' Merge fields are filled last, after the body, signature and addresses are all
                ' set on the template.
                LetterTemplate.ReplaceMergeFieldData(contactItem)
                retVal.Add(LetterTemplate)
                ' Overwritten for each letter, so after the loop it holds the last one, which
                ' print and preview then check.
                template = LetterTemplate

            End If
        Next


#End Region

        Utility.HideProgress()
        Me.Cursor = Cursors.Default
        Return retVal
    End Function
#End Region
#Region " Generate Mailing Labels "
    ''' <summary>
    ''' Works like GetFormLetters but builds address-only records with no body, signature or merge.
    ''' Each record carries the chosen letter's title.
    ''' </summary>
    Private Function GetLabels() As ArrayList
        Dim retVal As New ArrayList
        Dim count As Integer
        Dim query As IEnumerable(Of LinqLayer.Contact)
        Dim selectedTemplate As Object
        Utility.DisplayProgress("Generating Form Letters...", 100, 0)
        Me.Cursor = Cursors.WaitCursor

        If ContactList.Count = 0 Then
            Dim msg As String = "There are no contacts in your list. Do you wish to select ALL contacts?"
            If MsgBox(msg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Select All Contacts?") = MsgBoxResult.Yes Then
                ContactList = New LinqLayer.ContactManager(True, -1)
            Else
                Return retVal
            End If
        End If

#Region " Sort and Filter The Contact List "

        Dim sortedContacts As IOrderedEnumerable(Of LinqLayer.Contact)
        If cboPrintBy.SelectedIndex = 0 Then
            sortedContacts = From x In ContactList Order By x.CompanyName
        Else
            sortedContacts = From x In ContactList Order By x.PrintAs
        End If

        query = From item In sortedContacts Where item.ContactID > 0

        If filterCompanyName.SelectedIndex <> -1 Then
            query = From item In query Where item.ContactID = filterCompanyName.SelectedValue
        End If
        If filterContactType.SelectedIndex <> -1 Then
            query = From item In query Where item.ContactTypeID = filterContactType.SelectedValue
        End If
        If filterEntityType.SelectedIndex <> -1 Then
            query = From item In query Where item.EntityTypeID = filterEntityType.SelectedValue
        End If
        If filterProfession.SelectedIndex <> -1 Then
            query = From item In query Where item.ProfessionID = filterProfession.SelectedValue
        End If
        ' Uses the same service rule as GetFormLetters: a contact passes if any checked service is
        ' flagged on it.
        If grpClientServices.Enabled AndAlso grpClientServices.Controls.OfType(Of CheckBox)().Any(Function(c) c.Checked) Then
            query = From item In query Where _
                    (csAccounting.Checked And item.AccountingLabel) Or _
                    (csEstimates.Checked And item.EstimateLabel) Or _
                    (csMarketing.Checked And item.MarketingLabel) Or _
                    (csOrganizer.Checked And item.OrganizerLabel) Or _
                    (csPayroll.Checked And item.PayrollLabel) Or _
                    (csPersonal.Checked And item.PersonalLabel) Or _
                    (csSalesTax.Checked And item.SalesTaxReturnLabel) Or _
                    (csTax.Checked And item.TaxLabel) Or _
                    (csUD1.Checked And item.UD1Label) Or _
                    (csUD2.Checked And item.UD2Label) Or _
                    (csUD3.Checked And item.UD3Label) Or _
                    (csUD4.Checked And item.UD4Label) Or _
                    (csUD5.Checked And item.UD5Label) Or _
                    (csUD6.Checked And item.UD6Label) Or _
                    (csUD7.Checked And item.UD7Label) Or _
                    (csUD8.Checked And item.UD8Label)

        End If

        ' A selected letter is required even for labels and envelopes, because each record takes
        ' its title; without one the list comes back empty.
        selectedTemplate = cboFormLetter.SelectedItem
        If selectedTemplate Is Nothing Then
            Return retVal
        End If

#End Region

#Region " Loop through the query Generating Form Letters "
        count = 0
        For Each contactItem As LinqLayer.Contact In query


            ' For this Report Screen the Status is ignored
            Utility.DisplayProgress("Generating Form Letters...", query.Count, count)
            count += 1
            ' Skip any personal names
            If contactItem.CompanyName = "(Unspecified)" Or contactItem.CompanyName = "Personal Appointment" Then
                ' Skip this entry
            Else
                Dim LetterTemplate As New FormLetterTemplate
                LetterTemplate.FormLetterType = LinqLayer.FormLetter.Form_Letter_Type.Client_Services

                LetterTemplate.Title = selectedTemplate.Title
                LetterTemplate.EmployeeName = GetEmployeeName(contactItem.AssignedEmpID)

                LetterTemplate.PrintAddrLine2OnSecondLine = True
                LetterTemplate.Address1 = contactItem.AddressLine1
                LetterTemplate.Address2 = contactItem.AddressLine2
                LetterTemplate.City = contactItem.City
                LetterTemplate.State = contactItem.StateName
                LetterTemplate.Zip = contactItem.ZipCode
                LetterTemplate.CompanyName = contactItem.CompanyName
                ' Envelopes also put city, state and zip into the address.
                ' PrintAddrLine2OnSecondLine is already True from above.
                If optPrintEnvelopes.Checked Then
                    LetterTemplate.PrintAddrLine2OnSecondLine = True
                    LetterTemplate.PrintCityStZipInAddress = True
                End If
                Using mc As New LinqLayer.MyCompany()
                    LetterTemplate.MyCompanyName = mc.MyCompany1.CompanyName
                    LetterTemplate.MyAddress1 = mc.MyCompany1.AddressLine1
                    LetterTemplate.MyAddress2 = mc.MyCompany1.AddressLine2
                    LetterTemplate.MyCity = mc.MyCompany1.City
                    LetterTemplate.MyState = mc.MyCompany1.State
                    LetterTemplate.MyZip = mc.MyCompany1.Zip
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
                retVal.Add(LetterTemplate)
                ' Print and preview check this field before running a label or envelope report.
                template = LetterTemplate

            End If
        Next

#End Region

        Utility.HideProgress()
        Me.Cursor = Cursors.Default
        Return retVal
    End Function
#End Region
#Region " In Filter - Determines Which Clients to Include On a Report "
    ''' <summary>
    ''' A contact is included when no filter of any kind is set, or when at least one checked
    ''' service is flagged on it. The dropdown filters only switch off the first case: with a
    ''' profession chosen and no service checked, every contact returns False.
    ''' </summary>
    Private Function InFilter(ByVal c As LinqLayer.Contact) As Boolean
        Dim retVal As Boolean = False
        If NoFiltersSelected() Then
            Return True
        End If
        If csEstimates.Checked And c.EstimateLabel Then
            Return True
        End If
        If csAccounting.Checked And c.AccountingLabel Then
            Return True
        End If
        If csOrganizer.Checked And c.OrganizerLabel Then
            Return True
        End If
        If csPayroll.Checked And c.PayrollLabel Then
            Return True
        End If
        If csSalesTax.Checked And c.SalesTaxReturnLabel Then
            Return True
        End If
        If csTax.Checked And c.TaxLabel Then
            Return True
        End If
        If csPersonal.Checked And c.PersonalLabel Then
            Return True
        End If
        If csMarketing.Checked And c.MarketingLabel Then
            Return True
        End If
        If csUD1.Checked And c.UD1Label Then
            Return True
        End If
        If csUD2.Checked And c.UD2Label Then
            Return True
        End If
        If csUD3.Checked And c.UD3Label Then
            Return True
        End If
        If csUD4.Checked And c.UD4Label Then
            Return True
        End If
        If csUD5.Checked And c.UD5Label Then
            Return True
        End If
        If csUD6.Checked And c.UD6Label Then
            Return True
        End If
        If csUD7.Checked And c.UD7Label Then
            Return True
        End If
        If csUD8.Checked And c.UD8Label Then
            Return True
        End If
        Return retVal
    End Function
#End Region
#Region " NoFiltersSelected - Used to determine If the Contact List was embedded with filters from the Slurry"
    ''' <summary>
    ''' True only if the company dropdown has no item, the three typed filters return Nothing and no
    ''' service box is checked. The company test reads SelectedItem directly; the others go through
    ''' the typed properties.
    ''' </summary>
    Private Function NoFiltersSelected() As Boolean
        Dim retVal As Boolean = True
        If filterCompanyName.SelectedItem IsNot Nothing Then
            Return False
        End If
        If ContactTypeFilter IsNot Nothing Then
            Return False
        End If
        If EntityTypeFilter IsNot Nothing Then
            Return False
        End If
        If ProfessionFilter IsNot Nothing Then
            Return False
        End If
        If csEstimates.Checked Then
            Return False
        End If
        If csAccounting.Checked Then
            Return False
        End If
        If csOrganizer.Checked Then
            Return False
        End If
        If csPayroll.Checked Then
            Return False
        End If
        If csSalesTax.Checked Then
            Return False
        End If
        If csTax.Checked Then
            Return False
        End If
        If csPersonal.Checked Then
            Return False
        End If
        If csMarketing.Checked Then
            Return False
        End If
        If csUD1.Checked Then
            Return False
        End If
        If csUD2.Checked Then
            Return False
        End If
        If csUD3.Checked Then
            Return False
        End If
        If csUD4.Checked Then
            Return False
        End If
        If csUD5.Checked Then
            Return False
        End If
        If csUD6.Checked Then
            Return False
        End If
        If csUD7.Checked Then
            Return False
        End If
        If csUD8.Checked Then
            Return False
        End If
        Return retVal

    End Function
#End Region
#Region " Get Body Section "
    ''' <summary>
    ''' Returns the letter body as RTF with the print-as date on top. For standard letters with the
    ''' address option checked, the contact's address block sits between the date and the original
    ''' body.
    ''' </summary>
    Private Function GetBodySection(ByVal Contact As LinqLayer.Contact, ByVal Body As String) As String
        Dim retVal As String = Body
        Using textBoxPtr As New RichTextBox()
            ' Body must be valid RTF, since the Rtf setter throws on anything else and the
            ' exception propagates to the caller.
            textBoxPtr.Rtf = retVal
            If chkOptPrintAddress.Checked AndAlso optPrintStandard.Checked Then
                Dim cityLine As String
                'Build the Address Block             
                Dim addrline As String = ""
                ' Empty parts are skipped, so no blank lines appear inside the address block.
                If Contact.PrintAs <> "" Then
                    addrline += Contact.PrintAs & vbCrLf
                End If
                If Contact.AddressLine1 <> "" Then
                    addrline += Contact.AddressLine1 & vbCrLf
                End If
                If Contact.AddressLine2 <> "" Then
                    addrline += Contact.AddressLine2 & vbCrLf
                End If
                If Contact.AddressLine3 <> "" Then
                    addrline += Contact.AddressLine3 & vbCrLf
                End If
                ' With city C, state S and zip Z this gives "C, S Z". With all three empty it
                ' trims to "," and the line is left out.
                cityLine = String.Format("{0}, {1} {2}", _
                                         Contact.City, Contact.StateName, Contact.ZipCode)
                If Trim(cityLine) <> "," Then
                    addrline += cityLine
                End If

                ' Two line breaks separate the address block from the body.
                addrline += vbCrLf & vbCrLf
                textBoxPtr.SelectionStart = 0               ' Set the cursor at the beginning of the line
                textBoxPtr.SelectionLength = 0
                textBoxPtr.SelectedText = addrline

            End If
            ' Also inserted at position 0 after the address, so the final order is date, blank
            ' line, address, blank line, body.
            textBoxPtr.SelectionStart = 0               ' Set the cursor at the beginning of the line
            textBoxPtr.SelectionLength = 0
            ' Full month name, day without a leading zero, four-digit year.
            textBoxPtr.SelectedText = dtpPrintAsDate.Value.ToString("MMMM d, yyyy") & vbCrLf & vbCrLf

            retVal = textBoxPtr.Rtf
        End Using
        Return retVal

    End Function
#End Region
#Region " Get Employee Name - Returns the Full Name of the Specified Employee "
    ''' <summary>
    ''' Returns the FullName of the first employee the manager yields for the ID, or an empty string
    ''' when it yields none.
    ''' </summary>
    Private Function GetEmployeeName(ByVal EmployeeID As Integer) As String
        Dim retVal As String = ""
        Using em As New LinqLayer.EmployeeManager(EmployeeID)
            For Each emp As LinqLayer.Employee In em
                retVal = emp.FullName
                Exit For    ' no sense in executing extra log unless specified by the client.
            Next
        End Using
        Return retVal
    End Function
#End Region

End Class
