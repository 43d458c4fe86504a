<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HomeEditorForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HomeEditorForm))
        Me.cboLetters = New System.Windows.Forms.ComboBox
        Me.FormLetterManagerBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.cboMergeFields = New System.Windows.Forms.ComboBox
        Me.MergeFieldBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.cmdStaffSignatures = New System.Windows.Forms.Button
        Me.cmdExtra = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdNewLetter = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cboLetterTypes = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rtbBody = New RichTextEditor.RichEditor
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.cmdInsert = New System.Windows.Forms.Button
        Me.pSig = New System.Windows.Forms.PictureBox
        Me.rtbSignature = New RichTextEditor.RichEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdSelectNewLetterhead = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label
        CType(Me.FormLetterManagerBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MergeFieldBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.pSig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboLetters
        '
        Me.cboLetters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLetters.DataSource = Me.FormLetterManagerBindingSource
        Me.cboLetters.DisplayMember = "Title"
        Me.cboLetters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLetters.Enabled = False
        Me.cboLetters.FormattingEnabled = True
        Me.cboLetters.Location = New System.Drawing.Point(384, 18)
        Me.cboLetters.Name = "cboLetters"
        Me.cboLetters.Size = New System.Drawing.Size(223, 23)
        Me.cboLetters.TabIndex = 0
        Me.cboLetters.ValueMember = "FormLetterID"
        '
        'FormLetterManagerBindingSource
        '
        Me.FormLetterManagerBindingSource.DataSource = GetType(LinqLayer.FormLetter)
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(303, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 15)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Select Letter"
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.FormLetterManagerBindingSource, "Title", True))
        Me.TextBox1.Location = New System.Drawing.Point(7, 22)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(747, 21)
        Me.TextBox1.TabIndex = 2
        '
        'cboMergeFields
        '
        Me.cboMergeFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMergeFields.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.MergeFieldBindingSource, "Description", True))
        Me.cboMergeFields.DataSource = Me.MergeFieldBindingSource
        Me.cboMergeFields.DisplayMember = "Description"
        Me.cboMergeFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMergeFields.Enabled = False
        Me.cboMergeFields.FormattingEnabled = True
        Me.cboMergeFields.Location = New System.Drawing.Point(545, 414)
        Me.cboMergeFields.Name = "cboMergeFields"
        Me.cboMergeFields.Size = New System.Drawing.Size(221, 23)
        Me.cboMergeFields.TabIndex = 6
        Me.cboMergeFields.ValueMember = "Key"
        '
        'MergeFieldBindingSource
        '
        Me.MergeFieldBindingSource.DataSource = GetType(LinqLayer.MergeField)
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(432, 417)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Insert Merge Field"
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.FormLetterManagerBindingSource, "UseStaffSignatures", True))
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(398, 506)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(139, 19)
        Me.CheckBox1.TabIndex = 11
        Me.CheckBox1.Text = "Use Staff Signatures"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.FormLetterManagerBindingSource, "PrintOnLetterhead", True))
        Me.CheckBox2.Enabled = False
        Me.CheckBox2.Location = New System.Drawing.Point(398, 532)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(130, 19)
        Me.CheckBox2.TabIndex = 12
        Me.CheckBox2.Text = "Print on Letterhead"
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'CheckBox3
        '
        Me.CheckBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox3.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.FormLetterManagerBindingSource, "UseLetterheadGraphic", True))
        Me.CheckBox3.Enabled = False
        Me.CheckBox3.Location = New System.Drawing.Point(398, 558)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(157, 19)
        Me.CheckBox3.TabIndex = 13
        Me.CheckBox3.Text = "Use Letterhead Graphic"
        Me.CheckBox3.UseVisualStyleBackColor = False
        '
        'cmdStaffSignatures
        '
        Me.cmdStaffSignatures.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStaffSignatures.Enabled = False
        Me.cmdStaffSignatures.Location = New System.Drawing.Point(623, 518)
        Me.cmdStaffSignatures.Name = "cmdStaffSignatures"
        Me.cmdStaffSignatures.Size = New System.Drawing.Size(143, 20)
        Me.cmdStaffSignatures.TabIndex = 14
        Me.cmdStaffSignatures.Text = "Staff Signatures"
        Me.cmdStaffSignatures.UseVisualStyleBackColor = True
        '
        'cmdExtra
        '
        Me.cmdExtra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdExtra.Enabled = False
        Me.cmdExtra.Location = New System.Drawing.Point(623, 537)
        Me.cmdExtra.Name = "cmdExtra"
        Me.cmdExtra.Size = New System.Drawing.Size(143, 20)
        Me.cmdExtra.TabIndex = 15
        Me.cmdExtra.Text = "Button 1"
        Me.cmdExtra.UseVisualStyleBackColor = True
        Me.cmdExtra.Visible = False
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(623, 556)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(143, 20)
        Me.cmdSave.TabIndex = 16
        Me.cmdSave.Text = "Save and Close"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdNewLetter
        '
        Me.cmdNewLetter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNewLetter.Enabled = False
        Me.cmdNewLetter.Location = New System.Drawing.Point(623, 12)
        Me.cmdNewLetter.Name = "cmdNewLetter"
        Me.cmdNewLetter.Size = New System.Drawing.Size(143, 20)
        Me.cmdNewLetter.TabIndex = 17
        Me.cmdNewLetter.Text = "New Letter"
        Me.cmdNewLetter.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Location = New System.Drawing.Point(623, 31)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(143, 20)
        Me.cmdDelete.TabIndex = 18
        Me.cmdDelete.Text = "Delete this Letter"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.Location = New System.Drawing.Point(623, 50)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(143, 20)
        Me.cmdPrint.TabIndex = 19
        Me.cmdPrint.Text = "Print Letters"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cboLetterTypes
        '
        Me.cboLetterTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboLetterTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLetterTypes.FormattingEnabled = True
        Me.cboLetterTypes.Items.AddRange(New Object() {"(Select a Type)", "Appointment", "Client Services", "Project"})
        Me.cboLetterTypes.Location = New System.Drawing.Point(425, 43)
        Me.cboLetterTypes.Name = "cboLetterTypes"
        Me.cboLetterTypes.Size = New System.Drawing.Size(182, 23)
        Me.cboLetterTypes.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(381, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 15)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Type"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(761, 50)
        Me.GroupBox1.TabIndex = 101
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Title"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.rtbBody)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(12, 135)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(761, 264)
        Me.GroupBox2.TabIndex = 102
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Body"
        '
        'rtbBody
        '
        Me.rtbBody.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbBody.Location = New System.Drawing.Point(7, 20)
        Me.rtbBody.Name = "rtbBody"
        Me.rtbBody.ShowByllets = False
        Me.rtbBody.ShowFileMenu = False
        Me.rtbBody.ShowInsertImage = False
        Me.rtbBody.Size = New System.Drawing.Size(747, 238)
        Me.rtbBody.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.cmdInsert)
        Me.GroupBox3.Controls.Add(Me.pSig)
        Me.GroupBox3.Controls.Add(Me.rtbSignature)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(12, 404)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(334, 194)
        Me.GroupBox3.TabIndex = 103
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Signature"
        '
        'cmdInsert
        '
        Me.cmdInsert.Location = New System.Drawing.Point(238, 10)
        Me.cmdInsert.Name = "cmdInsert"
        Me.cmdInsert.Size = New System.Drawing.Size(86, 22)
        Me.cmdInsert.TabIndex = 107
        Me.cmdInsert.Text = "Insert Image"
        Me.cmdInsert.UseVisualStyleBackColor = True
        '
        'pSig
        '
        Me.pSig.DataBindings.Add(New System.Windows.Forms.Binding("Image", Me.FormLetterManagerBindingSource, "SignatureGraphic", True))
        Me.pSig.Location = New System.Drawing.Point(7, 15)
        Me.pSig.Name = "pSig"
        Me.pSig.Size = New System.Drawing.Size(317, 79)
        Me.pSig.TabIndex = 106
        Me.pSig.TabStop = False
        '
        'rtbSignature
        '
        Me.rtbSignature.Location = New System.Drawing.Point(7, 97)
        Me.rtbSignature.Name = "rtbSignature"
        Me.rtbSignature.ShowByllets = False
        Me.rtbSignature.ShowFileMenu = False
        Me.rtbSignature.ShowInsertImage = False
        Me.rtbSignature.Size = New System.Drawing.Size(317, 89)
        Me.rtbSignature.TabIndex = 105
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial Rounded MT Bold", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(19, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 32)
        Me.Label2.TabIndex = 104
        Me.Label2.Text = "Form Letters"
        '
        'cmdSelectNewLetterhead
        '
        Me.cmdSelectNewLetterhead.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSelectNewLetterhead.Enabled = False
        Me.cmdSelectNewLetterhead.Location = New System.Drawing.Point(623, 499)
        Me.cmdSelectNewLetterhead.Name = "cmdSelectNewLetterhead"
        Me.cmdSelectNewLetterhead.Size = New System.Drawing.Size(143, 20)
        Me.cmdSelectNewLetterhead.TabIndex = 105
        Me.cmdSelectNewLetterhead.Text = "Select new Letterhead"
        Me.cmdSelectNewLetterhead.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(352, 586)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(426, 14)
        Me.Label3.TabIndex = 106
        Me.Label3.Text = "*for optimal quality, use an image size of 664 x 94 for letterhead, 283 x 67 for " & _
            "signature"
        '
        'HomeEditorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.popup_bkgear_large
        Me.ClientSize = New System.Drawing.Size(791, 610)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdSelectNewLetterhead)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cboLetterTypes)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNewLetter)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdExtra)
        Me.Controls.Add(Me.cmdStaffSignatures)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboMergeFields)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboLetters)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(807, 608)
        Me.Name = "HomeEditorForm"
        Me.Opacity = 0
        Me.Text = "Form Letters - [Office Tools Professional]"
        CType(Me.FormLetterManagerBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MergeFieldBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.pSig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboLetters As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cboMergeFields As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents cmdStaffSignatures As System.Windows.Forms.Button
    Friend WithEvents cmdExtra As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdNewLetter As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cboLetterTypes As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FormLetterManagerBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents MergeFieldBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents rtbBody As RichTextEditor.RichEditor
    Friend WithEvents rtbSignature As RichTextEditor.RichEditor
    Friend WithEvents cmdInsert As System.Windows.Forms.Button
    Friend WithEvents pSig As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSelectNewLetterhead As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
