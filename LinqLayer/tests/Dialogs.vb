Imports System.Windows.Forms

''' <summary>Answers the dialogs that the code under test shows, as a user would.</summary>
Module Dialogs
    ''' <summary>Acts on the dialog of this type once it is shown.</summary>
    Public Sub WhenShown(Of T As Form)(ByVal action As Action(Of T))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   action(dialog)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>The title of each message box that Answer has clicked, in order.</summary>
    Public ReadOnly Answered As New List(Of String)

    ''' <summary>Clicks these buttons (such as "OK" or "Yes"), one on each message box that comes up.</summary>
    Public Sub Answer(ByVal ParamArray buttons() As String)
        Dim answered As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                                   Dim target = box?.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = buttons(answered.Count))
                                   If target Is Nothing Then Return
                                   answered.Add(box)
                                   Dialogs.Answered.Add(box.Text)
                                   If answered.Count = buttons.Length Then timer.Stop()
                                   target.PerformClick()
                               End Sub
        timer.Start()
    End Sub
End Module
