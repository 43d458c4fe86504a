<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintAppointmentFormLetters
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.FormLetterSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.EmployeeSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ContactSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblRptTitle = New System.Windows.Forms.Label
        Me.lblRptDesc = New System.Windows.Forms.Label
        Me.grpPrint = New System.Windows.Forms.GroupBox
        Me.optPrintStandard = New System.Windows.Forms.RadioButton
        Me.optPrintWindow = New System.Windows.Forms.RadioButton
        Me.optPrintEnvelopes = New System.Windows.Forms.RadioButton
        Me.optPrint5160 = New System.Windows.Forms.RadioButton
        Me.optPrint5161 = New System.Windows.Forms.RadioButton
        Me.grpFilters = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboStaff = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpTo = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboCompanyName = New System.Windows.Forms.ComboBox
        Me.cmdClear = New System.Windows.Forms.Button
        Me.grpOptions = New System.Windows.Forms.GroupBox
        Me.chkOptPrintFooter = New System.Windows.Forms.CheckBox
        Me.chkOptPrintAddress = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.dtpPrintAsDate = New System.Windows.Forms.DateTimePicker
        Me.grpFormLetters = New System.Windows.Forms.GroupBox
        Me.cboFormLetterSelection = New System.Windows.Forms.ComboBox
        Me.cmdEditFormLetter = New System.Windows.Forms.Button
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdEmail = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.grpPrint.SuspendLayout()
        Me.grpFilters.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.grpFormLetters.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblRptTitle
        '
        Me.lblRptTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblRptTitle.Size = New System.Drawing.Size(440, 18)
        Me.lblRptTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblRptTitle.Text = "Standard Letter"
        Me.lblRptTitle.Name = "lblRptTitle"
        Me.lblRptTitle.TabIndex = 0
        '
        'lblRptDesc
        '
        Me.lblRptDesc.Location = New System.Drawing.Point(12, 28)
        Me.lblRptDesc.Size = New System.Drawing.Size(440, 18)
        Me.lblRptDesc.Text = ""
        Me.lblRptDesc.Name = "lblRptDesc"
        Me.lblRptDesc.TabIndex = 1
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.optPrintStandard)
        Me.grpPrint.Controls.Add(Me.optPrintWindow)
        Me.grpPrint.Controls.Add(Me.optPrintEnvelopes)
        Me.grpPrint.Controls.Add(Me.optPrint5160)
        Me.grpPrint.Controls.Add(Me.optPrint5161)
        Me.grpPrint.Location = New System.Drawing.Point(12, 50)
        Me.grpPrint.Size = New System.Drawing.Size(440, 70)
        Me.grpPrint.Text = "Print"
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.TabIndex = 2
        '
        'optPrintStandard
        '
        Me.optPrintStandard.Location = New System.Drawing.Point(10, 18)
        Me.optPrintStandard.Size = New System.Drawing.Size(140, 20)
        Me.optPrintStandard.Text = "Standard Letter"
        Me.optPrintStandard.Tag = "A Form Letter that goes into a standard business envelope"
        Me.optPrintStandard.Name = "optPrintStandard"
        Me.optPrintStandard.TabIndex = 3
        '
        'optPrintWindow
        '
        Me.optPrintWindow.Location = New System.Drawing.Point(150, 18)
        Me.optPrintWindow.Size = New System.Drawing.Size(140, 20)
        Me.optPrintWindow.Text = "Window Letter"
        Me.optPrintWindow.Tag = "A Form Letter that goes into a window envelope"
        Me.optPrintWindow.Name = "optPrintWindow"
        Me.optPrintWindow.TabIndex = 4
        '
        'optPrintEnvelopes
        '
        Me.optPrintEnvelopes.Location = New System.Drawing.Point(290, 18)
        Me.optPrintEnvelopes.Size = New System.Drawing.Size(140, 20)
        Me.optPrintEnvelopes.Text = "Envelopes"
        Me.optPrintEnvelopes.Tag = "A standard business size envelope for each appointment"
        Me.optPrintEnvelopes.Name = "optPrintEnvelopes"
        Me.optPrintEnvelopes.TabIndex = 5
        '
        'optPrint5160
        '
        Me.optPrint5160.Location = New System.Drawing.Point(10, 42)
        Me.optPrint5160.Size = New System.Drawing.Size(200, 20)
        Me.optPrint5160.Text = "Avery 5160 Mailing Labels"
        Me.optPrint5160.Tag = "Mailing labels for each appointment, size 1 x 2 5/8 inches"
        Me.optPrint5160.Name = "optPrint5160"
        Me.optPrint5160.TabIndex = 6
        '
        'optPrint5161
        '
        Me.optPrint5161.Location = New System.Drawing.Point(220, 42)
        Me.optPrint5161.Size = New System.Drawing.Size(210, 20)
        Me.optPrint5161.Text = "Avery 5161 Mailing Labels"
        Me.optPrint5161.Tag = "Mailing labels for each appointment, size 1 x 4 inches"
        Me.optPrint5161.Name = "optPrint5161"
        Me.optPrint5161.TabIndex = 7
        '
        'grpFilters
        '
        Me.grpFilters.Controls.Add(Me.Label2)
        Me.grpFilters.Controls.Add(Me.cboStaff)
        Me.grpFilters.Controls.Add(Me.Label3)
        Me.grpFilters.Controls.Add(Me.dtpFrom)
        Me.grpFilters.Controls.Add(Me.Label4)
        Me.grpFilters.Controls.Add(Me.dtpTo)
        Me.grpFilters.Controls.Add(Me.Label5)
        Me.grpFilters.Controls.Add(Me.cboCompanyName)
        Me.grpFilters.Controls.Add(Me.cmdClear)
        Me.grpFilters.Location = New System.Drawing.Point(12, 126)
        Me.grpFilters.Size = New System.Drawing.Size(440, 112)
        Me.grpFilters.Text = "Filters"
        Me.grpFilters.Name = "grpFilters"
        Me.grpFilters.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 20)
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.Text = "Staff"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 9
        '
        'cboStaff
        '
        Me.cboStaff.Location = New System.Drawing.Point(130, 18)
        Me.cboStaff.Size = New System.Drawing.Size(300, 21)
        Me.cboStaff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStaff.DataSource = Me.EmployeeSource
        Me.cboStaff.DisplayMember = "FullName"
        Me.cboStaff.ValueMember = "EmployeeID"
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 48)
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.Text = "Appointments from"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 11
        '
        'dtpFrom
        '
        Me.dtpFrom.Location = New System.Drawing.Point(130, 46)
        Me.dtpFrom.Size = New System.Drawing.Size(140, 20)
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(280, 48)
        Me.Label4.Size = New System.Drawing.Size(20, 20)
        Me.Label4.Text = "to"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 13
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(300, 46)
        Me.dtpTo.Size = New System.Drawing.Size(130, 20)
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 76)
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.Text = "Contact"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 15
        '
        'cboCompanyName
        '
        Me.cboCompanyName.Location = New System.Drawing.Point(130, 74)
        Me.cboCompanyName.Size = New System.Drawing.Size(210, 21)
        Me.cboCompanyName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompanyName.DataSource = Me.ContactSource
        Me.cboCompanyName.DisplayMember = "Name"
        Me.cboCompanyName.ValueMember = "ContactID"
        Me.cboCompanyName.Name = "cboCompanyName"
        Me.cboCompanyName.TabIndex = 16
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(346, 72)
        Me.cmdClear.Size = New System.Drawing.Size(84, 25)
        Me.cmdClear.Text = "Clear Filters"
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.TabIndex = 17
        '
        'grpOptions
        '
        Me.grpOptions.Controls.Add(Me.chkOptPrintFooter)
        Me.grpOptions.Controls.Add(Me.chkOptPrintAddress)
        Me.grpOptions.Controls.Add(Me.Label6)
        Me.grpOptions.Controls.Add(Me.dtpPrintAsDate)
        Me.grpOptions.Location = New System.Drawing.Point(12, 244)
        Me.grpOptions.Size = New System.Drawing.Size(440, 72)
        Me.grpOptions.Text = "Options"
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.TabIndex = 18
        '
        'chkOptPrintFooter
        '
        Me.chkOptPrintFooter.Location = New System.Drawing.Point(10, 18)
        Me.chkOptPrintFooter.Size = New System.Drawing.Size(140, 20)
        Me.chkOptPrintFooter.Text = "Print Footer"
        Me.chkOptPrintFooter.Name = "chkOptPrintFooter"
        Me.chkOptPrintFooter.TabIndex = 19
        '
        'chkOptPrintAddress
        '
        Me.chkOptPrintAddress.Location = New System.Drawing.Point(150, 18)
        Me.chkOptPrintAddress.Size = New System.Drawing.Size(140, 20)
        Me.chkOptPrintAddress.Text = "Print Address"
        Me.chkOptPrintAddress.Name = "chkOptPrintAddress"
        Me.chkOptPrintAddress.TabIndex = 20
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 46)
        Me.Label6.Size = New System.Drawing.Size(120, 20)
        Me.Label6.Text = "Print As Date"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 21
        '
        'dtpPrintAsDate
        '
        Me.dtpPrintAsDate.Location = New System.Drawing.Point(130, 44)
        Me.dtpPrintAsDate.Size = New System.Drawing.Size(140, 20)
        Me.dtpPrintAsDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpPrintAsDate.Name = "dtpPrintAsDate"
        Me.dtpPrintAsDate.TabIndex = 22
        '
        'grpFormLetters
        '
        Me.grpFormLetters.Controls.Add(Me.cboFormLetterSelection)
        Me.grpFormLetters.Controls.Add(Me.cmdEditFormLetter)
        Me.grpFormLetters.Location = New System.Drawing.Point(12, 322)
        Me.grpFormLetters.Size = New System.Drawing.Size(440, 52)
        Me.grpFormLetters.Text = "Form Letter"
        Me.grpFormLetters.Name = "grpFormLetters"
        Me.grpFormLetters.TabIndex = 23
        '
        'cboFormLetterSelection
        '
        Me.cboFormLetterSelection.Location = New System.Drawing.Point(10, 20)
        Me.cboFormLetterSelection.Size = New System.Drawing.Size(320, 21)
        Me.cboFormLetterSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormLetterSelection.DataSource = Me.FormLetterSource
        Me.cboFormLetterSelection.DisplayMember = "Title"
        Me.cboFormLetterSelection.ValueMember = "FormLetterID"
        Me.cboFormLetterSelection.Name = "cboFormLetterSelection"
        Me.cboFormLetterSelection.TabIndex = 24
        '
        'cmdEditFormLetter
        '
        Me.cmdEditFormLetter.Location = New System.Drawing.Point(336, 18)
        Me.cmdEditFormLetter.Size = New System.Drawing.Size(94, 25)
        Me.cmdEditFormLetter.Text = "Edit Letters"
        Me.cmdEditFormLetter.Name = "cmdEditFormLetter"
        Me.cmdEditFormLetter.TabIndex = 25
        '
        'cmdPreview
        '
        Me.cmdPreview.Location = New System.Drawing.Point(12, 384)
        Me.cmdPreview.Size = New System.Drawing.Size(80, 26)
        Me.cmdPreview.Text = "Preview"
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.TabIndex = 26
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(98, 384)
        Me.cmdPrint.Size = New System.Drawing.Size(80, 26)
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.TabIndex = 27
        '
        'cmdEmail
        '
        Me.cmdEmail.Location = New System.Drawing.Point(184, 384)
        Me.cmdEmail.Size = New System.Drawing.Size(80, 26)
        Me.cmdEmail.Text = "Email"
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.TabIndex = 28
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(372, 384)
        Me.cmdClose.Size = New System.Drawing.Size(80, 26)
        Me.cmdClose.Text = "Close"
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.TabIndex = 29
        '
        'PrintAppointmentFormLetters
        '
        Me.ClientSize = New System.Drawing.Size(464, 422)
        Me.Controls.Add(Me.lblRptTitle)
        Me.Controls.Add(Me.lblRptDesc)
        Me.Controls.Add(Me.grpPrint)
        Me.Controls.Add(Me.grpFilters)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.grpFormLetters)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdEmail)
        Me.Controls.Add(Me.cmdClose)
        Me.grpPrint.ResumeLayout(False)
        Me.grpFilters.ResumeLayout(False)
        Me.grpOptions.ResumeLayout(False)
        Me.grpFormLetters.ResumeLayout(False)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "PrintAppointmentFormLetters"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Appointment Form Letters - [Office Tools Professional]"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents FormLetterSource As System.Windows.Forms.BindingSource
    Friend WithEvents EmployeeSource As System.Windows.Forms.BindingSource
    Friend WithEvents ContactSource As System.Windows.Forms.BindingSource
    Friend WithEvents lblRptTitle As System.Windows.Forms.Label
    Friend WithEvents lblRptDesc As System.Windows.Forms.Label
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents optPrintStandard As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintWindow As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintEnvelopes As System.Windows.Forms.RadioButton
    Friend WithEvents optPrint5160 As System.Windows.Forms.RadioButton
    Friend WithEvents optPrint5161 As System.Windows.Forms.RadioButton
    Friend WithEvents grpFilters As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboCompanyName As System.Windows.Forms.ComboBox
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkOptPrintFooter As System.Windows.Forms.CheckBox
    Friend WithEvents chkOptPrintAddress As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpPrintAsDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents grpFormLetters As System.Windows.Forms.GroupBox
    Friend WithEvents cboFormLetterSelection As System.Windows.Forms.ComboBox
    Friend WithEvents cmdEditFormLetter As System.Windows.Forms.Button
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
