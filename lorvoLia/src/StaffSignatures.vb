''' <summary>
''' The staff signatures that letters with "use staff signatures" print: for each current staff
''' member a signature image (stored under the program's Images folder) and a signature text.
''' </summary>
Public Class StaffSignatures
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The list binds to this manager, and cmdSave hands the edited Employee back to its Save.
    ''' </summary>
    Private Staff As New LinqLayer.EmployeeManager(True)
    Private WithEvents lstStaff As New ListBox
    Private pSignature As New PictureBox
    Private txtSignatureText As New TextBox
    Private WithEvents cmdSelectImage As New Button
    Private WithEvents cmdCreateImage As New Button
    Private WithEvents cmdSave As New Button

    Public Sub New()
        Text = "Staff Signatures - [Office Tools Professional]"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(520, 260)
        lstStaff.SetBounds(12, 12, 180, 236)
        pSignature.SetBounds(204, 12, 304, 100)
        pSignature.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        pSignature.SizeMode = PictureBoxSizeMode.Zoom
        txtSignatureText.SetBounds(204, 120, 304, 60)
        txtSignatureText.Multiline = True
        cmdSelectImage.SetBounds(204, 190, 96, 26) : cmdSelectImage.Text = "Select Image"
        cmdCreateImage.SetBounds(308, 190, 96, 26) : cmdCreateImage.Text = "Create Image"
        cmdSave.SetBounds(412, 190, 96, 26) : cmdSave.Text = "Save"
        Controls.AddRange(New Control() {lstStaff, pSignature, txtSignatureText, cmdSelectImage, cmdCreateImage, cmdSave})
        lstStaff.DisplayMember = "FullName"
        ' DisplayMember is set before DataSource so the list shows names. The selected row loads
        ' through lstStaff_SelectedIndexChanged.
        lstStaff.DataSource = Staff
    End Sub

    Private ReadOnly Property CurrentStaff() As LinqLayer.Employee
        Get
            ' Nothing when no row is selected; every handler exits early then.
            Return TryCast(lstStaff.SelectedItem, LinqLayer.Employee)
        End Get
    End Property

    Private Sub lstStaff_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstStaff.SelectedIndexChanged
        If CurrentStaff Is Nothing Then Exit Sub
        pSignature.Image = CurrentStaff.FormLetterSignature
        ' The box is reloaded from the Employee. Text typed but not saved is lost on switching
        ' staff, while image changes already sit on the object.
        txtSignatureText.Text = CurrentStaff.SignatureText
    End Sub

    Private Sub cmdSelectImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSelectImage.Click
        If CurrentStaff Is Nothing Then Exit Sub
        Using dialog As New OpenFileDialog
            dialog.Title = "Select an Image File"
            dialog.Filter = "Images|*.png;*.bmp;*.jpg;*.gif"
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ' The picked file is copied into a new Bitmap and the file bitmap disposed, so the
            ' file is not held open by the image.
            Using picked As New Bitmap(dialog.FileName)
                CurrentStaff.FormLetterSignature = New Bitmap(picked)
            End Using
        End Using
        pSignature.Image = CurrentStaff.FormLetterSignature
    End Sub

    Private Sub cmdCreateImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCreateImage.Click
        If CurrentStaff Is Nothing Then Exit Sub
        ' The generated signature is copied into a new Bitmap and kept on the Employee until Save.
        CurrentStaff.FormLetterSignature = New Bitmap(CurrentStaff.CreateEmployeeSignature())
        pSignature.Image = CurrentStaff.FormLetterSignature
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSave.Click
        If CurrentStaff Is Nothing Then Exit Sub
        ' The text box reaches SignatureText only here, right before the Employee goes to
        ' Staff.Save.
        CurrentStaff.SignatureText = txtSignatureText.Text
        Staff.Save(CurrentStaff)
    End Sub
End Class
