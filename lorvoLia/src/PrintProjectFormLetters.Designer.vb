<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintProjectFormLetters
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintProjectFormLetters))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optAvery5161 = New System.Windows.Forms.RadioButton
        Me.optStandardLetter = New System.Windows.Forms.RadioButton
        Me.optWindowLetter = New System.Windows.Forms.RadioButton
        Me.optAvery5160 = New System.Windows.Forms.RadioButton
        Me.optEnvelopes = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdClear = New System.Windows.Forms.Button
        Me.chkOnExtension = New System.Windows.Forms.CheckBox
        Me.chkCompleted = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSelectContacts = New System.Windows.Forms.Button
        Me.cboStatusStaff = New System.Windows.Forms.ComboBox
        Me.EmployeeManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboStatus = New System.Windows.Forms.ComboBox
        Me.AssignmentDescManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboProjectStaff = New System.Windows.Forms.ComboBox
        Me.cboYear = New System.Windows.Forms.ComboBox
        Me.cboProject = New System.Windows.Forms.ComboBox
        Me.ProjectDescriptionManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboEntityType = New System.Windows.Forms.ComboBox
        Me.EntityTypeManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboContactType = New System.Windows.Forms.ComboBox
        Me.ContactTypeManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboCompanyName = New System.Windows.Forms.ComboBox
        Me.ContactNameManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkPrintFooter = New System.Windows.Forms.CheckBox
        Me.chkPrintAddress = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmdEditFormLetter = New System.Windows.Forms.Button
        Me.cboFormLetter = New System.Windows.Forms.ComboBox
        Me.FormLetterManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dtpPrintAs = New System.Windows.Forms.DateTimePicker
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblDesc1 = New System.Windows.Forms.Label
        Me.lblDesc2 = New System.Windows.Forms.Label
        Me.StatusEmployeeSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdEmail = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.EmployeeManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AssignmentDescManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectDescriptionManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EntityTypeManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactTypeManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactNameManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.FormLetterManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusEmployeeSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.optAvery5161)
        Me.GroupBox1.Controls.Add(Me.optStandardLetter)
        Me.GroupBox1.Controls.Add(Me.optWindowLetter)
        Me.GroupBox1.Controls.Add(Me.optAvery5160)
        Me.GroupBox1.Controls.Add(Me.optEnvelopes)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(24, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(176, 122)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "What to Print"
        '
        'optAvery5161
        '
        Me.optAvery5161.AutoSize = True
        Me.optAvery5161.Location = New System.Drawing.Point(16, 95)
        Me.optAvery5161.Name = "optAvery5161"
        Me.optAvery5161.Size = New System.Drawing.Size(111, 18)
        Me.optAvery5161.TabIndex = 4
        Me.optAvery5161.TabStop = True
        Me.optAvery5161.Text = "Avery 5161 Label"
        Me.optAvery5161.UseVisualStyleBackColor = True
        '
        'optStandardLetter
        '
        Me.optStandardLetter.AutoSize = True
        Me.optStandardLetter.Location = New System.Drawing.Point(16, 19)
        Me.optStandardLetter.Name = "optStandardLetter"
        Me.optStandardLetter.Size = New System.Drawing.Size(100, 18)
        Me.optStandardLetter.TabIndex = 0
        Me.optStandardLetter.TabStop = True
        Me.optStandardLetter.Text = "Standard Letter"
        Me.optStandardLetter.UseVisualStyleBackColor = True
        '
        'optWindowLetter
        '
        Me.optWindowLetter.AutoSize = True
        Me.optWindowLetter.Location = New System.Drawing.Point(16, 38)
        Me.optWindowLetter.Name = "optWindowLetter"
        Me.optWindowLetter.Size = New System.Drawing.Size(96, 18)
        Me.optWindowLetter.TabIndex = 1
        Me.optWindowLetter.TabStop = True
        Me.optWindowLetter.Text = "Window Letter"
        Me.optWindowLetter.UseVisualStyleBackColor = True
        '
        'optAvery5160
        '
        Me.optAvery5160.AutoSize = True
        Me.optAvery5160.Location = New System.Drawing.Point(16, 76)
        Me.optAvery5160.Name = "optAvery5160"
        Me.optAvery5160.Size = New System.Drawing.Size(111, 18)
        Me.optAvery5160.TabIndex = 3
        Me.optAvery5160.TabStop = True
        Me.optAvery5160.Text = "Avery 5160 Label"
        Me.optAvery5160.UseVisualStyleBackColor = True
        '
        'optEnvelopes
        '
        Me.optEnvelopes.AutoSize = True
        Me.optEnvelopes.Location = New System.Drawing.Point(16, 57)
        Me.optEnvelopes.Name = "optEnvelopes"
        Me.optEnvelopes.Size = New System.Drawing.Size(75, 18)
        Me.optEnvelopes.TabIndex = 2
        Me.optEnvelopes.TabStop = True
        Me.optEnvelopes.Text = "Envelopes"
        Me.optEnvelopes.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.cmdClear)
        Me.GroupBox2.Controls.Add(Me.chkOnExtension)
        Me.GroupBox2.Controls.Add(Me.chkCompleted)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmdSelectContacts)
        Me.GroupBox2.Controls.Add(Me.cboStatusStaff)
        Me.GroupBox2.Controls.Add(Me.cboStatus)
        Me.GroupBox2.Controls.Add(Me.cboProjectStaff)
        Me.GroupBox2.Controls.Add(Me.cboYear)
        Me.GroupBox2.Controls.Add(Me.cboProject)
        Me.GroupBox2.Controls.Add(Me.cboEntityType)
        Me.GroupBox2.Controls.Add(Me.cboContactType)
        Me.GroupBox2.Controls.Add(Me.cboCompanyName)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(222, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(291, 244)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filters"
        '
        'cmdClear
        '
        Me.cmdClear.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClear.Location = New System.Drawing.Point(195, 216)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(64, 17)
        Me.cmdClear.TabIndex = 18
        Me.cmdClear.Text = "Clear Filters"
        Me.cmdClear.UseVisualStyleBackColor = True
        '
        'chkOnExtension
        '
        Me.chkOnExtension.AutoSize = True
        Me.chkOnExtension.Enabled = False
        Me.chkOnExtension.Location = New System.Drawing.Point(100, 215)
        Me.chkOnExtension.Name = "chkOnExtension"
        Me.chkOnExtension.Size = New System.Drawing.Size(90, 18)
        Me.chkOnExtension.TabIndex = 17
        Me.chkOnExtension.Text = "On Extension"
        Me.chkOnExtension.UseVisualStyleBackColor = True
        '
        'chkCompleted
        '
        Me.chkCompleted.AutoSize = True
        Me.chkCompleted.Location = New System.Drawing.Point(18, 215)
        Me.chkCompleted.Name = "chkCompleted"
        Me.chkCompleted.Size = New System.Drawing.Size(76, 18)
        Me.chkCompleted.TabIndex = 16
        Me.chkCompleted.Text = "Completed"
        Me.chkCompleted.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(23, 190)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 14)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Status Staff"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 14)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Status"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 14)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Project Staff"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(58, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 14)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Year"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(48, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 14)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Project"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 14)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Entity Type"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 14)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Contact Type"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 14)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Company Name"
        '
        'cmdSelectContacts
        '
        Me.cmdSelectContacts.Location = New System.Drawing.Point(259, 20)
        Me.cmdSelectContacts.Name = "cmdSelectContacts"
        Me.cmdSelectContacts.Size = New System.Drawing.Size(24, 20)
        Me.cmdSelectContacts.TabIndex = 2
        Me.cmdSelectContacts.Text = "..."
        Me.cmdSelectContacts.UseVisualStyleBackColor = True
        '
        'cboStatusStaff
        '
        Me.cboStatusStaff.DataSource = Me.StatusEmployeeSource
        Me.cboStatusStaff.DisplayMember = "FullName"
        Me.cboStatusStaff.FormattingEnabled = True
        Me.cboStatusStaff.Location = New System.Drawing.Point(96, 187)
        Me.cboStatusStaff.Name = "cboStatusStaff"
        Me.cboStatusStaff.Size = New System.Drawing.Size(163, 22)
        Me.cboStatusStaff.TabIndex = 7
        Me.cboStatusStaff.ValueMember = "EmployeeID"
        '
        'cboStatus
        '
        Me.cboStatus.DataSource = Me.AssignmentDescManagerBindingSource
        Me.cboStatus.DisplayMember = "ProjectStatusDesc"
        Me.cboStatus.FormattingEnabled = True
        Me.cboStatus.Location = New System.Drawing.Point(96, 163)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(163, 22)
        Me.cboStatus.TabIndex = 6
        Me.cboStatus.ValueMember = "ProjectStatusDescID"
        '
        'cboProjectStaff
        '
        Me.cboProjectStaff.DataSource = Me.EmployeeManagerBindingSource
        Me.cboProjectStaff.DisplayMember = "FullName"
        Me.cboProjectStaff.FormattingEnabled = True
        Me.cboProjectStaff.Location = New System.Drawing.Point(96, 139)
        Me.cboProjectStaff.Name = "cboProjectStaff"
        Me.cboProjectStaff.Size = New System.Drawing.Size(163, 22)
        Me.cboProjectStaff.TabIndex = 5
        Me.cboProjectStaff.ValueMember = "EmployeeID"
        '
        'cboYear
        '
        Me.cboYear.FormattingEnabled = True
        Me.cboYear.Location = New System.Drawing.Point(96, 115)
        Me.cboYear.Name = "cboYear"
        Me.cboYear.Size = New System.Drawing.Size(163, 22)
        Me.cboYear.TabIndex = 4
        '
        'cboProject
        '
        Me.cboProject.DataSource = Me.ProjectDescriptionManagerBindingSource
        Me.cboProject.DisplayMember = "Description"
        Me.cboProject.FormattingEnabled = True
        Me.cboProject.Location = New System.Drawing.Point(96, 91)
        Me.cboProject.Name = "cboProject"
        Me.cboProject.Size = New System.Drawing.Size(163, 22)
        Me.cboProject.TabIndex = 3
        Me.cboProject.ValueMember = "DescriptionID"
        '
        'cboEntityType
        '
        Me.cboEntityType.DataSource = Me.EntityTypeManagerBindingSource
        Me.cboEntityType.DisplayMember = "Description"
        Me.cboEntityType.FormattingEnabled = True
        Me.cboEntityType.Location = New System.Drawing.Point(96, 67)
        Me.cboEntityType.Name = "cboEntityType"
        Me.cboEntityType.Size = New System.Drawing.Size(163, 22)
        Me.cboEntityType.TabIndex = 2
        Me.cboEntityType.ValueMember = "EntityTypeID"
        '
        'cboContactType
        '
        Me.cboContactType.DataSource = Me.ContactTypeManagerBindingSource
        Me.cboContactType.DisplayMember = "Description"
        Me.cboContactType.FormattingEnabled = True
        Me.cboContactType.Location = New System.Drawing.Point(96, 43)
        Me.cboContactType.Name = "cboContactType"
        Me.cboContactType.Size = New System.Drawing.Size(163, 22)
        Me.cboContactType.TabIndex = 1
        Me.cboContactType.ValueMember = "ContactTypeID"
        '
        'cboCompanyName
        '
        Me.cboCompanyName.DataSource = Me.ContactNameManagerBindingSource
        Me.cboCompanyName.DisplayMember = "Name"
        Me.cboCompanyName.FormattingEnabled = True
        Me.cboCompanyName.Location = New System.Drawing.Point(96, 19)
        Me.cboCompanyName.Name = "cboCompanyName"
        Me.cboCompanyName.Size = New System.Drawing.Size(163, 22)
        Me.cboCompanyName.TabIndex = 0
        Me.cboCompanyName.ValueMember = "ContactID"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.chkPrintFooter)
        Me.GroupBox3.Controls.Add(Me.chkPrintAddress)
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(24, 200)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(149, 96)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Options"
        '
        'chkPrintFooter
        '
        Me.chkPrintFooter.AutoSize = True
        Me.chkPrintFooter.Location = New System.Drawing.Point(13, 48)
        Me.chkPrintFooter.Name = "chkPrintFooter"
        Me.chkPrintFooter.Size = New System.Drawing.Size(81, 18)
        Me.chkPrintFooter.TabIndex = 1
        Me.chkPrintFooter.Text = "Print Footer"
        Me.chkPrintFooter.UseVisualStyleBackColor = True
        '
        'chkPrintAddress
        '
        Me.chkPrintAddress.AutoSize = True
        Me.chkPrintAddress.Location = New System.Drawing.Point(13, 24)
        Me.chkPrintAddress.Name = "chkPrintAddress"
        Me.chkPrintAddress.Size = New System.Drawing.Size(130, 18)
        Me.chkPrintAddress.TabIndex = 0
        Me.chkPrintAddress.Text = "Print Address Section"
        Me.chkPrintAddress.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.cmdEditFormLetter)
        Me.GroupBox4.Controls.Add(Me.cboFormLetter)
        Me.GroupBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.GroupBox4.Location = New System.Drawing.Point(29, 383)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(484, 48)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Form Letter Selection"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 14)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Form Letter"
        '
        'cmdEditFormLetter
        '
        Me.cmdEditFormLetter.Location = New System.Drawing.Point(452, 19)
        Me.cmdEditFormLetter.Name = "cmdEditFormLetter"
        Me.cmdEditFormLetter.Size = New System.Drawing.Size(24, 20)
        Me.cmdEditFormLetter.TabIndex = 18
        Me.cmdEditFormLetter.Text = "..."
        Me.cmdEditFormLetter.UseVisualStyleBackColor = True
        '
        'cboFormLetter
        '
        Me.cboFormLetter.DataSource = Me.FormLetterManagerBindingSource
        Me.cboFormLetter.DisplayMember = "Title"
        Me.cboFormLetter.FormattingEnabled = True
        Me.cboFormLetter.Location = New System.Drawing.Point(74, 19)
        Me.cboFormLetter.Name = "cboFormLetter"
        Me.cboFormLetter.Size = New System.Drawing.Size(378, 22)
        Me.cboFormLetter.TabIndex = 18
        Me.cboFormLetter.ValueMember = "FormLetterID"
        '
        'dtpPrintAs
        '
        Me.dtpPrintAs.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPrintAs.Location = New System.Drawing.Point(262, 357)
        Me.dtpPrintAs.Name = "dtpPrintAs"
        Me.dtpPrintAs.Size = New System.Drawing.Size(94, 20)
        Me.dtpPrintAs.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(187, 362)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 14)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Print As Date"
        '
        'lblDesc1
        '
        Me.lblDesc1.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblDesc1.Location = New System.Drawing.Point(29, 309)
        Me.lblDesc1.Name = "lblDesc1"
        Me.lblDesc1.Size = New System.Drawing.Size(484, 13)
        Me.lblDesc1.TabIndex = 17
        Me.lblDesc1.Text = "Standard Letter"
        Me.lblDesc1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblDesc2
        '
        Me.lblDesc2.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblDesc2.Location = New System.Drawing.Point(29, 331)
        Me.lblDesc2.Name = "lblDesc2"
        Me.lblDesc2.Size = New System.Drawing.Size(483, 14)
        Me.lblDesc2.TabIndex = 18
        Me.lblDesc2.Text = "A Form Letter that goes into a standard business envelope"
        Me.lblDesc2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cmdPreview
        '
        Me.cmdPreview.Location = New System.Drawing.Point(38, 442)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(75, 23)
        Me.cmdPreview.TabIndex = 19
        Me.cmdPreview.Text = "Preview"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(119, 442)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrint.TabIndex = 20
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdEmail
        '
        Me.cmdEmail.Location = New System.Drawing.Point(200, 442)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(75, 23)
        Me.cmdEmail.TabIndex = 21
        Me.cmdEmail.Text = "Email"
        Me.cmdEmail.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(430, 442)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 22
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial Rounded MT Bold", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(146, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(250, 28)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Project Form Letters"
        '
        'PrintProjectFormLetters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = My.Resources.Resources.popup_bkgear_small
        Me.ClientSize = New System.Drawing.Size(542, 477)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdEmail)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.lblDesc2)
        Me.Controls.Add(Me.lblDesc1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.dtpPrintAs)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "PrintProjectFormLetters"
        Me.Text = "ProjectFormLetters"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.EmployeeManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AssignmentDescManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectDescriptionManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EntityTypeManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactTypeManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactNameManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.FormLetterManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusEmployeeSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents optAvery5161 As System.Windows.Forms.RadioButton
    Friend WithEvents optAvery5160 As System.Windows.Forms.RadioButton
    Friend WithEvents optEnvelopes As System.Windows.Forms.RadioButton
    Friend WithEvents optWindowLetter As System.Windows.Forms.RadioButton
    Friend WithEvents optStandardLetter As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSelectContacts As System.Windows.Forms.Button
    Friend WithEvents cboStatusStaff As System.Windows.Forms.ComboBox
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents cboProjectStaff As System.Windows.Forms.ComboBox
    Friend WithEvents cboYear As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents cboEntityType As System.Windows.Forms.ComboBox
    Friend WithEvents cboContactType As System.Windows.Forms.ComboBox
    Friend WithEvents cboCompanyName As System.Windows.Forms.ComboBox
    Friend WithEvents chkPrintFooter As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintAddress As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkOnExtension As System.Windows.Forms.CheckBox
    Friend WithEvents chkCompleted As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmdEditFormLetter As System.Windows.Forms.Button
    Friend WithEvents cboFormLetter As System.Windows.Forms.ComboBox
    Friend WithEvents dtpPrintAs As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblDesc1 As System.Windows.Forms.Label
    Friend WithEvents lblDesc2 As System.Windows.Forms.Label
    Friend WithEvents ContactTypeManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ContactNameManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents EmployeeManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ProjectDescriptionManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents EntityTypeManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FormLetterManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents AssignmentDescManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents StatusEmployeeSource As System.Windows.Forms.BindingSource
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
