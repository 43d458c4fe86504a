<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectClients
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectClients))
        Me.lstContacts = New System.Windows.Forms.ListBox()
        Me.ContactSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lstSelected = New System.Windows.Forms.ListBox()
        Me.ListSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdClear = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.ContactSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstContacts
        '
        Me.lstContacts.DataSource = Me.ContactSource
        Me.lstContacts.DisplayMember = "Name"
        Me.lstContacts.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.lstContacts.FormattingEnabled = true
        Me.lstContacts.ItemHeight = 14
        Me.lstContacts.Location = New System.Drawing.Point(12, 60)
        Me.lstContacts.Name = "lstContacts"
        Me.lstContacts.Size = New System.Drawing.Size(207, 186)
        Me.lstContacts.TabIndex = 0
        Me.lstContacts.ValueMember = "ContactID"
        '
        'ContactSource
        '
        Me.ContactSource.DataSource = GetType(LinqLayer.ContactNameManager)
        '
        'lstSelected
        '
        Me.lstSelected.DataSource = Me.ListSource
        Me.lstSelected.DisplayMember = "CompanyName"
        Me.lstSelected.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.lstSelected.FormattingEnabled = true
        Me.lstSelected.ItemHeight = 14
        Me.lstSelected.Location = New System.Drawing.Point(323, 60)
        Me.lstSelected.Name = "lstSelected"
        Me.lstSelected.Size = New System.Drawing.Size(207, 186)
        Me.lstSelected.TabIndex = 1
        Me.lstSelected.ValueMember = "ContactID"
        '
        'ListSource
        '
        Me.ListSource.DataSource = GetType(LinqLayer.ContactManager)
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(234, 91)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add ->"
        Me.cmdAdd.UseVisualStyleBackColor = true
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(234, 120)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(75, 23)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "<- Remove"
        Me.cmdRemove.UseVisualStyleBackColor = true
        '
        'cmdClear
        '
        Me.cmdClear.Location = New System.Drawing.Point(234, 149)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(75, 23)
        Me.cmdClear.TabIndex = 4
        Me.cmdClear.Text = "Clear"
        Me.cmdClear.UseVisualStyleBackColor = true
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(234, 198)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = true
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 18!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(60, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(44, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(455, 29)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Select Contacts"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(320, 249)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(151, 14)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "*Clear all contacts to select all"
        '
        'SelectClients
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackgroundImage = My.Resources.Resources.popup_bkgear_small
        Me.ClientSize = New System.Drawing.Size(542, 267)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.lstSelected)
        Me.Controls.Add(Me.lstContacts)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(71, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "SelectClients"
        Me.Text = "Select Contacts - [Office Tools Professional]"
        CType(Me.ContactSource, System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.ListSource, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents lstContacts As System.Windows.Forms.ListBox
    Friend WithEvents lstSelected As System.Windows.Forms.ListBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ContactSource As System.Windows.Forms.BindingSource
    Friend WithEvents ListSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
