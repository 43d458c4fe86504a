Imports System.Windows.Forms

''' <summary>Answers the next message box that the code under test shows, as a user would.</summary>
Module MessageBoxes
    ''' <summary>Clicks the button with this text (such as "OK" or "Yes") on the next modal box.</summary>
    Public Sub Answer(ByVal button As String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   Dim target = box?.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = button)
                                   If target Is Nothing Then Return
                                   timer.Stop()
                                   target.PerformClick()
                               End Sub
        timer.Start()
    End Sub
End Module
