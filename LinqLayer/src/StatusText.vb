Imports System.Windows.Forms

''' <summary>
''' A small window that shows what a long operation is doing (DisplayStatusText shows it,
''' CloseStatusText closes it).
''' </summary>
Public Class StatusText
    Inherits Form

    Private lblStatus As New Label

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        TopMost = True
        Size = New Drawing.Size(420, 90)
        lblStatus.Dock = DockStyle.Fill
        lblStatus.TextAlign = Drawing.ContentAlignment.MiddleCenter
        Controls.Add(lblStatus)
    End Sub

    Public Sub ShowStatus(ByVal StatusText As String, ByVal Caption As String)
        Text = Caption
        lblStatus.Text = StatusText
        If Not Visible Then Show()
        Refresh()
    End Sub
End Class
