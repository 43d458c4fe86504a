''' <summary>
''' The progress window: a line of text and a bar, shown while letters are generated, printed or
''' mailed (Utility.DisplayProgress shows it, HideProgress closes it).
''' </summary>
Public Class ProgressForm
    Inherits System.Windows.Forms.Form

    Private lblText As New Label
    Private pbProgress As New ProgressBar

    Public Sub New()
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        TopMost = True
        ClientSize = New Size(360, 70)
        Text = "Office Tools Professional"
        lblText.SetBounds(12, 10, 336, 20)
        pbProgress.SetBounds(12, 36, 336, 20)
        Controls.Add(lblText)
        Controls.Add(pbProgress)
    End Sub

    ''' <summary>Shows the text and Value out of Maximum on the bar.</summary>
    Public Sub StartUpdateProgress(ByVal ProgressText As String, ByVal Value As Integer, ByVal Maximum As Integer)
        lblText.Text = ProgressText
        pbProgress.Maximum = Math.Max(Maximum, 1)
        pbProgress.Value = Math.Min(Math.Max(Value, 0), pbProgress.Maximum)
        If Not Visible Then Show()
        Refresh()
    End Sub
End Class
