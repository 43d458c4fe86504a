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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboFormLetterSelection = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboStaff = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpFrom = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpTo = New System.Windows.Forms.DateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboCompanyName = New System.Windows.Forms.ComboBox
        Me.optPrintStandard = New System.Windows.Forms.RadioButton
        Me.optPrintWindow = New System.Windows.Forms.RadioButton
        Me.optPrintEnvelopes = New System.Windows.Forms.RadioButton
        Me.optPrint5160 = New System.Windows.Forms.RadioButton
        Me.optPrint5161 = New System.Windows.Forms.RadioButton
        Me.chkOptPrintFooter = New System.Windows.Forms.CheckBox
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdEmail = New System.Windows.Forms.Button
        Me.cmdEditFormLetter = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Form Letter"
        '
        'cboFormLetterSelection
        '
        Me.cboFormLetterSelection.Location = New System.Drawing.Point(140, 10)
        Me.cboFormLetterSelection.Name = "cboFormLetterSelection"
        Me.cboFormLetterSelection.Size = New System.Drawing.Size(300, 21)
        Me.cboFormLetterSelection.TabIndex = 1
        Me.cboFormLetterSelection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormLetterSelection.DataSource = Me.FormLetterSource
        Me.cboFormLetterSelection.DisplayMember = "Title"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Staff"
        '
        'cboStaff
        '
        Me.cboStaff.Location = New System.Drawing.Point(140, 40)
        Me.cboStaff.Name = "cboStaff"
        Me.cboStaff.Size = New System.Drawing.Size(300, 21)
        Me.cboStaff.TabIndex = 3
        Me.cboStaff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStaff.DataSource = Me.EmployeeSource
        Me.cboStaff.DisplayMember = "FullName"
        Me.cboStaff.ValueMember = "EmployeeID"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Appointments from"
        '
        'dtpFrom
        '
        Me.dtpFrom.Location = New System.Drawing.Point(140, 70)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(140, 20)
        Me.dtpFrom.TabIndex = 5
        Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(290, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "to"
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(310, 70)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(130, 20)
        Me.dtpTo.TabIndex = 7
        Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.Short
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Contact"
        '
        'cboCompanyName
        '
        Me.cboCompanyName.Location = New System.Drawing.Point(140, 100)
        Me.cboCompanyName.Name = "cboCompanyName"
        Me.cboCompanyName.Size = New System.Drawing.Size(300, 21)
        Me.cboCompanyName.TabIndex = 9
        Me.cboCompanyName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCompanyName.DataSource = Me.ContactSource
        Me.cboCompanyName.DisplayMember = "Name"
        Me.cboCompanyName.ValueMember = "ContactID"
        '
        'optPrintStandard
        '
        Me.optPrintStandard.Location = New System.Drawing.Point(12, 136)
        Me.optPrintStandard.Name = "optPrintStandard"
        Me.optPrintStandard.Size = New System.Drawing.Size(140, 20)
        Me.optPrintStandard.TabIndex = 10
        Me.optPrintStandard.Text = "Standard Letter"
        '
        'optPrintWindow
        '
        Me.optPrintWindow.Location = New System.Drawing.Point(160, 136)
        Me.optPrintWindow.Name = "optPrintWindow"
        Me.optPrintWindow.Size = New System.Drawing.Size(140, 20)
        Me.optPrintWindow.TabIndex = 11
        Me.optPrintWindow.Text = "Window Letter"
        '
        'optPrintEnvelopes
        '
        Me.optPrintEnvelopes.Location = New System.Drawing.Point(300, 136)
        Me.optPrintEnvelopes.Name = "optPrintEnvelopes"
        Me.optPrintEnvelopes.Size = New System.Drawing.Size(140, 20)
        Me.optPrintEnvelopes.TabIndex = 12
        Me.optPrintEnvelopes.Text = "Envelopes"
        '
        'optPrint5160
        '
        Me.optPrint5160.Location = New System.Drawing.Point(12, 160)
        Me.optPrint5160.Name = "optPrint5160"
        Me.optPrint5160.Size = New System.Drawing.Size(140, 20)
        Me.optPrint5160.TabIndex = 13
        Me.optPrint5160.Text = "Labels (5160)"
        '
        'optPrint5161
        '
        Me.optPrint5161.Location = New System.Drawing.Point(160, 160)
        Me.optPrint5161.Name = "optPrint5161"
        Me.optPrint5161.Size = New System.Drawing.Size(140, 20)
        Me.optPrint5161.TabIndex = 14
        Me.optPrint5161.Text = "Labels (5161)"
        '
        'chkOptPrintFooter
        '
        Me.chkOptPrintFooter.Location = New System.Drawing.Point(300, 160)
        Me.chkOptPrintFooter.Name = "chkOptPrintFooter"
        Me.chkOptPrintFooter.Size = New System.Drawing.Size(140, 20)
        Me.chkOptPrintFooter.TabIndex = 15
        Me.chkOptPrintFooter.Text = "Print Footer"
        '
        'cmdPreview
        '
        Me.cmdPreview.Location = New System.Drawing.Point(12, 196)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(80, 26)
        Me.cmdPreview.TabIndex = 16
        Me.cmdPreview.Text = "Preview"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(98, 196)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 26)
        Me.cmdPrint.TabIndex = 17
        Me.cmdPrint.Text = "Print"
        '
        'cmdEmail
        '
        Me.cmdEmail.Location = New System.Drawing.Point(184, 196)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(80, 26)
        Me.cmdEmail.TabIndex = 18
        Me.cmdEmail.Text = "Email"
        '
        'cmdEditFormLetter
        '
        Me.cmdEditFormLetter.Location = New System.Drawing.Point(270, 196)
        Me.cmdEditFormLetter.Name = "cmdEditFormLetter"
        Me.cmdEditFormLetter.Size = New System.Drawing.Size(90, 26)
        Me.cmdEditFormLetter.TabIndex = 19
        Me.cmdEditFormLetter.Text = "Edit Letters"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(366, 196)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(74, 26)
        Me.cmdClose.TabIndex = 20
        Me.cmdClose.Text = "Close"
        '
        'PrintAppointmentFormLetters
        '
        Me.ClientSize = New System.Drawing.Size(452, 236)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboFormLetterSelection)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboStaff)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cboCompanyName)
        Me.Controls.Add(Me.optPrintStandard)
        Me.Controls.Add(Me.optPrintWindow)
        Me.Controls.Add(Me.optPrintEnvelopes)
        Me.Controls.Add(Me.optPrint5160)
        Me.Controls.Add(Me.optPrint5161)
        Me.Controls.Add(Me.chkOptPrintFooter)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdEmail)
        Me.Controls.Add(Me.cmdEditFormLetter)
        Me.Controls.Add(Me.cmdClose)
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboFormLetterSelection As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboCompanyName As System.Windows.Forms.ComboBox
    Friend WithEvents optPrintStandard As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintWindow As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintEnvelopes As System.Windows.Forms.RadioButton
    Friend WithEvents optPrint5160 As System.Windows.Forms.RadioButton
    Friend WithEvents optPrint5161 As System.Windows.Forms.RadioButton
    Friend WithEvents chkOptPrintFooter As System.Windows.Forms.CheckBox
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents cmdEditFormLetter As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
