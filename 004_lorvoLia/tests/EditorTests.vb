Imports System.Windows.Forms

Public Class EditorTests
    <Fact>
    Public Sub ANewLetterIsSavedAndPrintOpensTheAppointmentScreenOnIt()
        Dim countNew As Func(Of Integer) = Function() CInt(PrintScreenTests.Run("SELECT COUNT(*) FROM tblFormLetters WHERE fldFormLetterType = 1 AND fldFormLetterTitle = '(Insert Title Here)'"))
        Dim before As Integer = countNew()
        Dim editor As New HomeEditorForm()
        editor.Show()
        editor.cboLetterTypes.SelectedIndex = 1
        editor.cmdNewLetter.PerformClick()
        Assert.Equal(before + 1, countNew())

        editor.cmdPrint.PerformClick()
        Dim screen As PrintAppointmentFormLetters = Application.OpenForms.OfType(Of PrintAppointmentFormLetters)().Single()
        Assert.True(screen.Visible)
        Assert.Same(editor, screen.EditorForm)
        Assert.Equal(editor.cboLetters.SelectedIndex, screen.cboFormLetterSelection.SelectedIndex)
        screen.Hide()
    End Sub
End Class
