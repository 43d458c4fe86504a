<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintContactFormLetters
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintContactFormLetters))
        Me.grpPrint = New System.Windows.Forms.GroupBox
        Me.optPrint5161 = New System.Windows.Forms.RadioButton
        Me.optPrint5160 = New System.Windows.Forms.RadioButton
        Me.optPrintEnvelopes = New System.Windows.Forms.RadioButton
        Me.optPrintWindow = New System.Windows.Forms.RadioButton
        Me.optPrintStandard = New System.Windows.Forms.RadioButton
        Me.grpFilters = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdFilterCompany = New System.Windows.Forms.Button
        Me.filterProfession = New System.Windows.Forms.ComboBox
        Me.ProfessionSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.filterEntityType = New System.Windows.Forms.ComboBox
        Me.EntityTypeSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.filterContactType = New System.Windows.Forms.ComboBox
        Me.ContactTypeSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.filterCompanyName = New System.Windows.Forms.ComboBox
        Me.ContactSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpOrientation = New System.Windows.Forms.GroupBox
        Me.optOrientCenter = New System.Windows.Forms.RadioButton
        Me.optOrientLeft = New System.Windows.Forms.RadioButton
        Me.grpOptions = New System.Windows.Forms.GroupBox
        Me.lblEnvelopeType = New System.Windows.Forms.Label
        Me.cboOptEnvelopType = New System.Windows.Forms.ComboBox
        Me.chkOptPrintFooter = New System.Windows.Forms.CheckBox
        Me.chkOptPrintAddress = New System.Windows.Forms.CheckBox
        Me.lblRptTitle = New System.Windows.Forms.Label
        Me.lblRptDesc = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.dtpPrintAsDate = New System.Windows.Forms.DateTimePicker
        Me.cboPrintBy = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpClientServices = New System.Windows.Forms.GroupBox
        Me.csUD8 = New System.Windows.Forms.CheckBox
        Me.MyCompanySource = New System.Windows.Forms.BindingSource(Me.components)
        Me.csUD4 = New System.Windows.Forms.CheckBox
        Me.csMarketing = New System.Windows.Forms.CheckBox
        Me.csSalesTax = New System.Windows.Forms.CheckBox
        Me.csUD7 = New System.Windows.Forms.CheckBox
        Me.csUD3 = New System.Windows.Forms.CheckBox
        Me.csPersonal = New System.Windows.Forms.CheckBox
        Me.csPayroll = New System.Windows.Forms.CheckBox
        Me.csUD6 = New System.Windows.Forms.CheckBox
        Me.csUD2 = New System.Windows.Forms.CheckBox
        Me.csTax = New System.Windows.Forms.CheckBox
        Me.csOrganizer = New System.Windows.Forms.CheckBox
        Me.csUD5 = New System.Windows.Forms.CheckBox
        Me.csUD1 = New System.Windows.Forms.CheckBox
        Me.csAccounting = New System.Windows.Forms.CheckBox
        Me.csEstimates = New System.Windows.Forms.CheckBox
        Me.grpFormLetters = New System.Windows.Forms.GroupBox
        Me.cmdEditFormLetter = New System.Windows.Forms.Button
        Me.cboFormLetter = New System.Windows.Forms.ComboBox
        Me.FormLetterSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmdPreview = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdEmail = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.grpPrint.SuspendLayout()
        Me.grpFilters.SuspendLayout()
        CType(Me.ProfessionSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EntityTypeSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactTypeSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContactSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOrientation.SuspendLayout()
        Me.grpOptions.SuspendLayout()
        Me.grpClientServices.SuspendLayout()
        CType(Me.MyCompanySource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFormLetters.SuspendLayout()
        CType(Me.FormLetterSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpPrint
        '
        Me.grpPrint.BackColor = System.Drawing.Color.Transparent
        Me.grpPrint.Controls.Add(Me.optPrint5161)
        Me.grpPrint.Controls.Add(Me.optPrint5160)
        Me.grpPrint.Controls.Add(Me.optPrintEnvelopes)
        Me.grpPrint.Controls.Add(Me.optPrintWindow)
        Me.grpPrint.Controls.Add(Me.optPrintStandard)
        Me.grpPrint.Location = New System.Drawing.Point(32, 70)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Size = New System.Drawing.Size(220, 142)
        Me.grpPrint.TabIndex = 0
        Me.grpPrint.TabStop = False
        Me.grpPrint.Text = "What to Print"
        '
        'optPrint5161
        '
        Me.optPrint5161.AutoSize = True
        Me.optPrint5161.Location = New System.Drawing.Point(16, 111)
        Me.optPrint5161.Name = "optPrint5161"
        Me.optPrint5161.Size = New System.Drawing.Size(117, 18)
        Me.optPrint5161.TabIndex = 4
        Me.optPrint5161.TabStop = True
        Me.optPrint5161.Text = "Avery 5161 Labels"
        Me.optPrint5161.UseVisualStyleBackColor = True
        '
        'optPrint5160
        '
        Me.optPrint5160.AutoSize = True
        Me.optPrint5160.Location = New System.Drawing.Point(16, 88)
        Me.optPrint5160.Name = "optPrint5160"
        Me.optPrint5160.Size = New System.Drawing.Size(117, 18)
        Me.optPrint5160.TabIndex = 3
        Me.optPrint5160.TabStop = True
        Me.optPrint5160.Text = "Avery 5160 Labels"
        Me.optPrint5160.UseVisualStyleBackColor = True
        '
        'optPrintEnvelopes
        '
        Me.optPrintEnvelopes.AutoSize = True
        Me.optPrintEnvelopes.Location = New System.Drawing.Point(16, 65)
        Me.optPrintEnvelopes.Name = "optPrintEnvelopes"
        Me.optPrintEnvelopes.Size = New System.Drawing.Size(75, 18)
        Me.optPrintEnvelopes.TabIndex = 2
        Me.optPrintEnvelopes.TabStop = True
        Me.optPrintEnvelopes.Text = "Envelopes"
        Me.optPrintEnvelopes.UseVisualStyleBackColor = True
        '
        'optPrintWindow
        '
        Me.optPrintWindow.AutoSize = True
        Me.optPrintWindow.Location = New System.Drawing.Point(16, 42)
        Me.optPrintWindow.Name = "optPrintWindow"
        Me.optPrintWindow.Size = New System.Drawing.Size(96, 18)
        Me.optPrintWindow.TabIndex = 1
        Me.optPrintWindow.TabStop = True
        Me.optPrintWindow.Text = "Window Letter"
        Me.optPrintWindow.UseVisualStyleBackColor = True
        '
        'optPrintStandard
        '
        Me.optPrintStandard.AutoSize = True
        Me.optPrintStandard.Location = New System.Drawing.Point(16, 19)
        Me.optPrintStandard.Name = "optPrintStandard"
        Me.optPrintStandard.Size = New System.Drawing.Size(100, 18)
        Me.optPrintStandard.TabIndex = 0
        Me.optPrintStandard.TabStop = True
        Me.optPrintStandard.Text = "Standard Letter"
        Me.optPrintStandard.UseVisualStyleBackColor = True
        '
        'grpFilters
        '
        Me.grpFilters.BackColor = System.Drawing.Color.Transparent
        Me.grpFilters.Controls.Add(Me.Label10)
        Me.grpFilters.Controls.Add(Me.Label9)
        Me.grpFilters.Controls.Add(Me.Label8)
        Me.grpFilters.Controls.Add(Me.Label7)
        Me.grpFilters.Controls.Add(Me.cmdFilterCompany)
        Me.grpFilters.Controls.Add(Me.filterProfession)
        Me.grpFilters.Controls.Add(Me.filterEntityType)
        Me.grpFilters.Controls.Add(Me.filterContactType)
        Me.grpFilters.Controls.Add(Me.filterCompanyName)
        Me.grpFilters.Location = New System.Drawing.Point(258, 70)
        Me.grpFilters.Name = "grpFilters"
        Me.grpFilters.Size = New System.Drawing.Size(281, 142)
        Me.grpFilters.TabIndex = 1
        Me.grpFilters.TabStop = False
        Me.grpFilters.Text = "Filters"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(36, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 14)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Profession"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(36, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 14)
        Me.Label9.TabIndex = 7
        Me.Label9.Text = "Entity Type"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(70, 14)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Contact Type"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 14)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Company Name"
        '
        'cmdFilterCompany
        '
        Me.cmdFilterCompany.Location = New System.Drawing.Point(247, 25)
        Me.cmdFilterCompany.Name = "cmdFilterCompany"
        Me.cmdFilterCompany.Size = New System.Drawing.Size(21, 19)
        Me.cmdFilterCompany.TabIndex = 4
        Me.cmdFilterCompany.Text = "..."
        Me.cmdFilterCompany.UseVisualStyleBackColor = True
        '
        'filterProfession
        '
        Me.filterProfession.DataSource = Me.ProfessionSource
        Me.filterProfession.DisplayMember = "Description"
        Me.filterProfession.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.filterProfession.FormattingEnabled = True
        Me.filterProfession.Location = New System.Drawing.Point(106, 104)
        Me.filterProfession.Name = "filterProfession"
        Me.filterProfession.Size = New System.Drawing.Size(141, 22)
        Me.filterProfession.TabIndex = 3
        Me.filterProfession.ValueMember = "ProfessionID"
        '
        'EntityTypeSource
        '
        '
        'filterEntityType
        '
        Me.filterEntityType.DataSource = Me.EntityTypeSource
        Me.filterEntityType.DisplayMember = "Description"
        Me.filterEntityType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.filterEntityType.FormattingEnabled = True
        Me.filterEntityType.Location = New System.Drawing.Point(106, 77)
        Me.filterEntityType.Name = "filterEntityType"
        Me.filterEntityType.Size = New System.Drawing.Size(141, 22)
        Me.filterEntityType.TabIndex = 2
        Me.filterEntityType.ValueMember = "EntityTypeID"
        '
        'ContactTypeSource
        '
        '
        'filterContactType
        '
        Me.filterContactType.DataSource = Me.ContactTypeSource
        Me.filterContactType.DisplayMember = "Description"
        Me.filterContactType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.filterContactType.FormattingEnabled = True
        Me.filterContactType.Location = New System.Drawing.Point(106, 50)
        Me.filterContactType.Name = "filterContactType"
        Me.filterContactType.Size = New System.Drawing.Size(141, 22)
        Me.filterContactType.TabIndex = 1
        Me.filterContactType.ValueMember = "ContactTypeID"
        '
        'ContactSource
        '
        '
        'filterCompanyName
        '
        Me.filterCompanyName.DataSource = Me.ContactSource
        Me.filterCompanyName.DisplayMember = "Name"
        Me.filterCompanyName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.filterCompanyName.FormattingEnabled = True
        Me.filterCompanyName.Location = New System.Drawing.Point(106, 23)
        Me.filterCompanyName.Name = "filterCompanyName"
        Me.filterCompanyName.Size = New System.Drawing.Size(141, 22)
        Me.filterCompanyName.TabIndex = 0
        Me.filterCompanyName.ValueMember = "ContactID"
        '
        'grpOrientation
        '
        Me.grpOrientation.BackColor = System.Drawing.Color.Transparent
        Me.grpOrientation.Controls.Add(Me.optOrientCenter)
        Me.grpOrientation.Controls.Add(Me.optOrientLeft)
        Me.grpOrientation.Location = New System.Drawing.Point(32, 218)
        Me.grpOrientation.Name = "grpOrientation"
        Me.grpOrientation.Size = New System.Drawing.Size(220, 70)
        Me.grpOrientation.TabIndex = 5
        Me.grpOrientation.TabStop = False
        Me.grpOrientation.Text = "Orientation"
        Me.grpOrientation.Visible = False
        '
        'optOrientCenter
        '
        Me.optOrientCenter.AutoSize = True
        Me.optOrientCenter.Location = New System.Drawing.Point(16, 42)
        Me.optOrientCenter.Name = "optOrientCenter"
        Me.optOrientCenter.Size = New System.Drawing.Size(57, 18)
        Me.optOrientCenter.TabIndex = 6
        Me.optOrientCenter.TabStop = True
        Me.optOrientCenter.Text = "Center"
        Me.optOrientCenter.UseVisualStyleBackColor = True
        '
        'optOrientLeft
        '
        Me.optOrientLeft.AutoSize = True
        Me.optOrientLeft.Location = New System.Drawing.Point(16, 19)
        Me.optOrientLeft.Name = "optOrientLeft"
        Me.optOrientLeft.Size = New System.Drawing.Size(44, 18)
        Me.optOrientLeft.TabIndex = 5
        Me.optOrientLeft.TabStop = True
        Me.optOrientLeft.Text = "Left"
        Me.optOrientLeft.UseVisualStyleBackColor = True
        '
        'grpOptions
        '
        Me.grpOptions.BackColor = System.Drawing.Color.Transparent
        Me.grpOptions.Controls.Add(Me.lblEnvelopeType)
        Me.grpOptions.Controls.Add(Me.cboOptEnvelopType)
        Me.grpOptions.Controls.Add(Me.chkOptPrintFooter)
        Me.grpOptions.Controls.Add(Me.chkOptPrintAddress)
        Me.grpOptions.Location = New System.Drawing.Point(288, 218)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(251, 70)
        Me.grpOptions.TabIndex = 6
        Me.grpOptions.TabStop = False
        Me.grpOptions.Text = "Options"
        Me.grpOptions.Visible = False
        '
        'lblEnvelopeType
        '
        Me.lblEnvelopeType.AutoSize = True
        Me.lblEnvelopeType.Location = New System.Drawing.Point(20, 20)
        Me.lblEnvelopeType.Name = "lblEnvelopeType"
        Me.lblEnvelopeType.Size = New System.Drawing.Size(77, 14)
        Me.lblEnvelopeType.TabIndex = 3
        Me.lblEnvelopeType.Text = "Envelope Type"
        '
        'cboOptEnvelopType
        '
        Me.cboOptEnvelopType.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.cboOptEnvelopType.FormattingEnabled = True
        Me.cboOptEnvelopType.Items.AddRange(New Object() {"No. 10 Envelope"})
        Me.cboOptEnvelopType.Location = New System.Drawing.Point(103, 17)
        Me.cboOptEnvelopType.Name = "cboOptEnvelopType"
        Me.cboOptEnvelopType.Size = New System.Drawing.Size(121, 22)
        Me.cboOptEnvelopType.TabIndex = 2
        '
        'chkOptPrintFooter
        '
        Me.chkOptPrintFooter.AutoSize = True
        Me.chkOptPrintFooter.Location = New System.Drawing.Point(16, 42)
        Me.chkOptPrintFooter.Name = "chkOptPrintFooter"
        Me.chkOptPrintFooter.Size = New System.Drawing.Size(81, 18)
        Me.chkOptPrintFooter.TabIndex = 1
        Me.chkOptPrintFooter.Text = "Print Footer"
        Me.chkOptPrintFooter.UseVisualStyleBackColor = True
        '
        'chkOptPrintAddress
        '
        Me.chkOptPrintAddress.AutoSize = True
        Me.chkOptPrintAddress.Checked = True
        Me.chkOptPrintAddress.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOptPrintAddress.Location = New System.Drawing.Point(16, 19)
        Me.chkOptPrintAddress.Name = "chkOptPrintAddress"
        Me.chkOptPrintAddress.Size = New System.Drawing.Size(130, 18)
        Me.chkOptPrintAddress.TabIndex = 0
        Me.chkOptPrintAddress.Text = "Print Address Section"
        Me.chkOptPrintAddress.UseVisualStyleBackColor = True
        '
        'lblRptTitle
        '
        Me.lblRptTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblRptTitle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRptTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblRptTitle.Location = New System.Drawing.Point(57, 306)
        Me.lblRptTitle.Name = "lblRptTitle"
        Me.lblRptTitle.Size = New System.Drawing.Size(455, 13)
        Me.lblRptTitle.TabIndex = 7
        Me.lblRptTitle.Text = "Report Title"
        Me.lblRptTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblRptDesc
        '
        Me.lblRptDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblRptDesc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.lblRptDesc.Location = New System.Drawing.Point(57, 319)
        Me.lblRptDesc.Name = "lblRptDesc"
        Me.lblRptDesc.Size = New System.Drawing.Size(455, 40)
        Me.lblRptDesc.TabIndex = 8
        Me.lblRptDesc.Text = "Report Description"
        Me.lblRptDesc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(57, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(455, 29)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Client Form Letters"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dtpPrintAsDate
        '
        Me.dtpPrintAsDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPrintAsDate.Location = New System.Drawing.Point(256, 360)
        Me.dtpPrintAsDate.Name = "dtpPrintAsDate"
        Me.dtpPrintAsDate.Size = New System.Drawing.Size(92, 20)
        Me.dtpPrintAsDate.TabIndex = 10
        '
        'cboPrintBy
        '
        Me.cboPrintBy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.cboPrintBy.FormattingEnabled = True
        Me.cboPrintBy.Items.AddRange(New Object() {"FileAs", "PrintAs"})
        Me.cboPrintBy.Location = New System.Drawing.Point(412, 360)
        Me.cboPrintBy.Name = "cboPrintBy"
        Me.cboPrintBy.Size = New System.Drawing.Size(121, 22)
        Me.cboPrintBy.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(183, 363)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 14)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Print As Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(362, 363)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 14)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Print By"
        '
        'grpClientServices
        '
        Me.grpClientServices.BackColor = System.Drawing.Color.Transparent
        Me.grpClientServices.Controls.Add(Me.csUD8)
        Me.grpClientServices.Controls.Add(Me.csUD4)
        Me.grpClientServices.Controls.Add(Me.csMarketing)
        Me.grpClientServices.Controls.Add(Me.csSalesTax)
        Me.grpClientServices.Controls.Add(Me.csUD7)
        Me.grpClientServices.Controls.Add(Me.csUD3)
        Me.grpClientServices.Controls.Add(Me.csPersonal)
        Me.grpClientServices.Controls.Add(Me.csPayroll)
        Me.grpClientServices.Controls.Add(Me.csUD6)
        Me.grpClientServices.Controls.Add(Me.csUD2)
        Me.grpClientServices.Controls.Add(Me.csTax)
        Me.grpClientServices.Controls.Add(Me.csOrganizer)
        Me.grpClientServices.Controls.Add(Me.csUD5)
        Me.grpClientServices.Controls.Add(Me.csUD1)
        Me.grpClientServices.Controls.Add(Me.csAccounting)
        Me.grpClientServices.Controls.Add(Me.csEstimates)
        Me.grpClientServices.Location = New System.Drawing.Point(60, 385)
        Me.grpClientServices.Name = "grpClientServices"
        Me.grpClientServices.Size = New System.Drawing.Size(452, 100)
        Me.grpClientServices.TabIndex = 13
        Me.grpClientServices.TabStop = False
        Me.grpClientServices.Text = "Client Services"
        '
        'csUD8
        '
        Me.csUD8.AutoSize = True
        Me.csUD8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD8Caption", True))
        Me.csUD8.Location = New System.Drawing.Point(331, 76)
        Me.csUD8.Name = "csUD8"
        Me.csUD8.Size = New System.Drawing.Size(46, 18)
        Me.csUD8.TabIndex = 15
        Me.csUD8.Text = "UD8"
        Me.csUD8.UseVisualStyleBackColor = True
        '
        'MyCompanySource
        '
        '
        'csUD4
        '
        Me.csUD4.AutoSize = True
        Me.csUD4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD4Caption", True))
        Me.csUD4.Location = New System.Drawing.Point(331, 57)
        Me.csUD4.Name = "csUD4"
        Me.csUD4.Size = New System.Drawing.Size(46, 18)
        Me.csUD4.TabIndex = 14
        Me.csUD4.Text = "UD4"
        Me.csUD4.UseVisualStyleBackColor = True
        '
        'csMarketing
        '
        Me.csMarketing.AutoSize = True
        Me.csMarketing.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDMarketingCaption", True))
        Me.csMarketing.Location = New System.Drawing.Point(331, 38)
        Me.csMarketing.Name = "csMarketing"
        Me.csMarketing.Size = New System.Drawing.Size(72, 18)
        Me.csMarketing.TabIndex = 13
        Me.csMarketing.Text = "Marketing"
        Me.csMarketing.UseVisualStyleBackColor = True
        '
        'csSalesTax
        '
        Me.csSalesTax.AutoSize = True
        Me.csSalesTax.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDSalesCaption", True))
        Me.csSalesTax.Location = New System.Drawing.Point(331, 19)
        Me.csSalesTax.Name = "csSalesTax"
        Me.csSalesTax.Size = New System.Drawing.Size(73, 18)
        Me.csSalesTax.TabIndex = 12
        Me.csSalesTax.Text = "Sales Tax"
        Me.csSalesTax.UseVisualStyleBackColor = True
        '
        'csUD7
        '
        Me.csUD7.AutoSize = True
        Me.csUD7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD7Caption", True))
        Me.csUD7.Location = New System.Drawing.Point(228, 76)
        Me.csUD7.Name = "csUD7"
        Me.csUD7.Size = New System.Drawing.Size(46, 18)
        Me.csUD7.TabIndex = 11
        Me.csUD7.Text = "UD7"
        Me.csUD7.UseVisualStyleBackColor = True
        '
        'csUD3
        '
        Me.csUD3.AutoSize = True
        Me.csUD3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD3Caption", True))
        Me.csUD3.Location = New System.Drawing.Point(228, 57)
        Me.csUD3.Name = "csUD3"
        Me.csUD3.Size = New System.Drawing.Size(46, 18)
        Me.csUD3.TabIndex = 10
        Me.csUD3.Text = "UD3"
        Me.csUD3.UseVisualStyleBackColor = True
        '
        'csPersonal
        '
        Me.csPersonal.AutoSize = True
        Me.csPersonal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDPersonalCaption", True))
        Me.csPersonal.Location = New System.Drawing.Point(228, 38)
        Me.csPersonal.Name = "csPersonal"
        Me.csPersonal.Size = New System.Drawing.Size(68, 18)
        Me.csPersonal.TabIndex = 9
        Me.csPersonal.Text = "Personal"
        Me.csPersonal.UseVisualStyleBackColor = True
        '
        'csPayroll
        '
        Me.csPayroll.AutoSize = True
        Me.csPayroll.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDPayrollCaption", True))
        Me.csPayroll.Location = New System.Drawing.Point(228, 19)
        Me.csPayroll.Name = "csPayroll"
        Me.csPayroll.Size = New System.Drawing.Size(58, 18)
        Me.csPayroll.TabIndex = 8
        Me.csPayroll.Text = "Payroll"
        Me.csPayroll.UseVisualStyleBackColor = True
        '
        'csUD6
        '
        Me.csUD6.AutoSize = True
        Me.csUD6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD6Caption", True))
        Me.csUD6.Location = New System.Drawing.Point(117, 76)
        Me.csUD6.Name = "csUD6"
        Me.csUD6.Size = New System.Drawing.Size(46, 18)
        Me.csUD6.TabIndex = 7
        Me.csUD6.Text = "UD6"
        Me.csUD6.UseVisualStyleBackColor = True
        '
        'csUD2
        '
        Me.csUD2.AutoSize = True
        Me.csUD2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD2Caption", True))
        Me.csUD2.Location = New System.Drawing.Point(117, 57)
        Me.csUD2.Name = "csUD2"
        Me.csUD2.Size = New System.Drawing.Size(46, 18)
        Me.csUD2.TabIndex = 6
        Me.csUD2.Text = "UD2"
        Me.csUD2.UseVisualStyleBackColor = True
        '
        'csTax
        '
        Me.csTax.AutoSize = True
        Me.csTax.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDTaxCaption", True))
        Me.csTax.Location = New System.Drawing.Point(117, 38)
        Me.csTax.Name = "csTax"
        Me.csTax.Size = New System.Drawing.Size(43, 18)
        Me.csTax.TabIndex = 5
        Me.csTax.Text = "Tax"
        Me.csTax.UseVisualStyleBackColor = True
        '
        'csOrganizer
        '
        Me.csOrganizer.AutoSize = True
        Me.csOrganizer.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDOrganizerCaption", True))
        Me.csOrganizer.Location = New System.Drawing.Point(117, 19)
        Me.csOrganizer.Name = "csOrganizer"
        Me.csOrganizer.Size = New System.Drawing.Size(74, 18)
        Me.csOrganizer.TabIndex = 4
        Me.csOrganizer.Text = "Organizer"
        Me.csOrganizer.UseVisualStyleBackColor = True
        '
        'csUD5
        '
        Me.csUD5.AutoSize = True
        Me.csUD5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD5Caption", True))
        Me.csUD5.Location = New System.Drawing.Point(6, 76)
        Me.csUD5.Name = "csUD5"
        Me.csUD5.Size = New System.Drawing.Size(46, 18)
        Me.csUD5.TabIndex = 3
        Me.csUD5.Text = "UD5"
        Me.csUD5.UseVisualStyleBackColor = True
        '
        'csUD1
        '
        Me.csUD1.AutoSize = True
        Me.csUD1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UD1Caption", True))
        Me.csUD1.Location = New System.Drawing.Point(6, 57)
        Me.csUD1.Name = "csUD1"
        Me.csUD1.Size = New System.Drawing.Size(46, 18)
        Me.csUD1.TabIndex = 2
        Me.csUD1.Text = "UD1"
        Me.csUD1.UseVisualStyleBackColor = True
        '
        'csAccounting
        '
        Me.csAccounting.AutoSize = True
        Me.csAccounting.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDAccountingCaption", True))
        Me.csAccounting.Location = New System.Drawing.Point(6, 38)
        Me.csAccounting.Name = "csAccounting"
        Me.csAccounting.Size = New System.Drawing.Size(81, 18)
        Me.csAccounting.TabIndex = 1
        Me.csAccounting.Text = "Accounting"
        Me.csAccounting.UseVisualStyleBackColor = True
        '
        'csEstimates
        '
        Me.csEstimates.AutoSize = True
        Me.csEstimates.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MyCompanySource, "UDEstimateCaption", True))
        Me.csEstimates.Location = New System.Drawing.Point(6, 19)
        Me.csEstimates.Name = "csEstimates"
        Me.csEstimates.Size = New System.Drawing.Size(72, 18)
        Me.csEstimates.TabIndex = 0
        Me.csEstimates.Text = "Estimates"
        Me.csEstimates.UseVisualStyleBackColor = True
        '
        'grpFormLetters
        '
        Me.grpFormLetters.BackColor = System.Drawing.Color.Transparent
        Me.grpFormLetters.Controls.Add(Me.cmdEditFormLetter)
        Me.grpFormLetters.Controls.Add(Me.cboFormLetter)
        Me.grpFormLetters.Controls.Add(Me.Label6)
        Me.grpFormLetters.Location = New System.Drawing.Point(80, 491)
        Me.grpFormLetters.Name = "grpFormLetters"
        Me.grpFormLetters.Size = New System.Drawing.Size(409, 52)
        Me.grpFormLetters.TabIndex = 14
        Me.grpFormLetters.TabStop = False
        Me.grpFormLetters.Text = "Form Letter Selection"
        '
        'cmdEditFormLetter
        '
        Me.cmdEditFormLetter.Location = New System.Drawing.Point(382, 19)
        Me.cmdEditFormLetter.Name = "cmdEditFormLetter"
        Me.cmdEditFormLetter.Size = New System.Drawing.Size(21, 19)
        Me.cmdEditFormLetter.TabIndex = 5
        Me.cmdEditFormLetter.Text = "..."
        Me.cmdEditFormLetter.UseVisualStyleBackColor = True
        '
        'cboFormLetter
        '
        Me.cboFormLetter.DataSource = Me.FormLetterSource
        Me.cboFormLetter.DisplayMember = "Title"
        Me.cboFormLetter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.cboFormLetter.FormattingEnabled = True
        Me.cboFormLetter.Location = New System.Drawing.Point(81, 18)
        Me.cboFormLetter.Name = "cboFormLetter"
        Me.cboFormLetter.Size = New System.Drawing.Size(301, 22)
        Me.cboFormLetter.TabIndex = 1
        Me.cboFormLetter.ValueMember = "FormLetterID"
        '
        'FormLetterSource
        '
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 14)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Form Letter"
        '
        'cmdPreview
        '
        Me.cmdPreview.Location = New System.Drawing.Point(80, 549)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(75, 23)
        Me.cmdPreview.TabIndex = 15
        Me.cmdPreview.Text = "Preview"
        Me.cmdPreview.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(161, 549)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrint.TabIndex = 16
        Me.cmdPrint.Text = "Print"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdEmail
        '
        Me.cmdEmail.Location = New System.Drawing.Point(242, 549)
        Me.cmdEmail.Name = "cmdEmail"
        Me.cmdEmail.Size = New System.Drawing.Size(75, 23)
        Me.cmdEmail.TabIndex = 17
        Me.cmdEmail.Text = "Email"
        Me.cmdEmail.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(414, 549)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 18
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'PrintContactFormLetters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = Global.lorvoLia.My.Resources.Resources.popup_bkgear_small
        Me.ClientSize = New System.Drawing.Size(576, 578)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdEmail)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdPreview)
        Me.Controls.Add(Me.grpFormLetters)
        Me.Controls.Add(Me.grpClientServices)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboPrintBy)
        Me.Controls.Add(Me.dtpPrintAsDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblRptDesc)
        Me.Controls.Add(Me.lblRptTitle)
        Me.Controls.Add(Me.grpOptions)
        Me.Controls.Add(Me.grpOrientation)
        Me.Controls.Add(Me.grpFilters)
        Me.Controls.Add(Me.grpPrint)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "PrintContactFormLetters"
        Me.Text = "Contact Form Letters - [Office Tools Professional]"
        Me.grpPrint.ResumeLayout(False)
        Me.grpPrint.PerformLayout()
        Me.grpFilters.ResumeLayout(False)
        Me.grpFilters.PerformLayout()
        CType(Me.ProfessionSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EntityTypeSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactTypeSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContactSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOrientation.ResumeLayout(False)
        Me.grpOrientation.PerformLayout()
        Me.grpOptions.ResumeLayout(False)
        Me.grpOptions.PerformLayout()
        Me.grpClientServices.ResumeLayout(False)
        Me.grpClientServices.PerformLayout()
        CType(Me.MyCompanySource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFormLetters.ResumeLayout(False)
        Me.grpFormLetters.PerformLayout()
        CType(Me.FormLetterSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents optPrint5161 As System.Windows.Forms.RadioButton
    Friend WithEvents optPrint5160 As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintEnvelopes As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintWindow As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintStandard As System.Windows.Forms.RadioButton
    Friend WithEvents grpFilters As System.Windows.Forms.GroupBox
    Friend WithEvents filterContactType As System.Windows.Forms.ComboBox
    Friend WithEvents filterCompanyName As System.Windows.Forms.ComboBox
    Friend WithEvents cmdFilterCompany As System.Windows.Forms.Button
    Friend WithEvents filterProfession As System.Windows.Forms.ComboBox
    Friend WithEvents filterEntityType As System.Windows.Forms.ComboBox
    Friend WithEvents grpOrientation As System.Windows.Forms.GroupBox
    Friend WithEvents optOrientCenter As System.Windows.Forms.RadioButton
    Friend WithEvents optOrientLeft As System.Windows.Forms.RadioButton
    Friend WithEvents grpOptions As System.Windows.Forms.GroupBox
    Friend WithEvents cboOptEnvelopType As System.Windows.Forms.ComboBox
    Friend WithEvents chkOptPrintFooter As System.Windows.Forms.CheckBox
    Friend WithEvents chkOptPrintAddress As System.Windows.Forms.CheckBox
    Friend WithEvents lblRptTitle As System.Windows.Forms.Label
    Friend WithEvents lblRptDesc As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpPrintAsDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents cboPrintBy As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents grpClientServices As System.Windows.Forms.GroupBox
    Friend WithEvents csUD8 As System.Windows.Forms.CheckBox
    Friend WithEvents csUD4 As System.Windows.Forms.CheckBox
    Friend WithEvents csMarketing As System.Windows.Forms.CheckBox
    Friend WithEvents csSalesTax As System.Windows.Forms.CheckBox
    Friend WithEvents csUD7 As System.Windows.Forms.CheckBox
    Friend WithEvents csUD3 As System.Windows.Forms.CheckBox
    Friend WithEvents csPersonal As System.Windows.Forms.CheckBox
    Friend WithEvents csPayroll As System.Windows.Forms.CheckBox
    Friend WithEvents csUD6 As System.Windows.Forms.CheckBox
    Friend WithEvents csUD2 As System.Windows.Forms.CheckBox
    Friend WithEvents csTax As System.Windows.Forms.CheckBox
    Friend WithEvents csOrganizer As System.Windows.Forms.CheckBox
    Friend WithEvents csUD5 As System.Windows.Forms.CheckBox
    Friend WithEvents csUD1 As System.Windows.Forms.CheckBox
    Friend WithEvents csAccounting As System.Windows.Forms.CheckBox
    Friend WithEvents csEstimates As System.Windows.Forms.CheckBox
    Friend WithEvents grpFormLetters As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditFormLetter As System.Windows.Forms.Button
    Friend WithEvents cboFormLetter As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdEmail As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ContactSource As System.Windows.Forms.BindingSource
    Friend WithEvents ContactTypeSource As System.Windows.Forms.BindingSource
    Friend WithEvents EntityTypeSource As System.Windows.Forms.BindingSource
    Friend WithEvents ProfessionSource As System.Windows.Forms.BindingSource
    Friend WithEvents FormLetterSource As System.Windows.Forms.BindingSource
    Friend WithEvents MyCompanySource As System.Windows.Forms.BindingSource
    Friend WithEvents lblEnvelopeType As System.Windows.Forms.Label
End Class
