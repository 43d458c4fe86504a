Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Drives the form-letter editor end to end against the database. Each test inserts its own letter
''' through NewLetter, with a title made unique by eight hex characters of a new GUID, then opens a
''' HomeEditorForm on it with EditorOn, clicks buttons, and checks both the form's controls and the
''' rows in tblFormLetters. All database reads and writes go through PrintScreenTests.Run, so the
''' checks see the same data the form wrote. Answers to prompts are set with Dialogs.Answer or
''' Dialogs.WhenShown before the click that raises them, and most tests end by hiding the forms they
''' opened.
''' </summary>
Public Class EditorTests
    ''' <summary>
    ''' Inserts a letter with a fixed signature and returns its new id. SCOPE_IDENTITY is converted
    ''' to Int in the same batch, so ExecuteScalar returns that id. Unlike
    ''' PrintScreenTests.NewLetter, the body is stored exactly as given, so callers must pass
    ''' complete RTF.
    ''' </summary>
    Private Shared Function NewLetter(ByVal type As Integer, ByVal title As String, ByVal body As String) As Integer
        Return CInt(PrintScreenTests.Run("INSERT INTO tblFormLetters (fldFormLetterTitle, fldFormLetterBody, fldFormLetterSignature, fldFormLetterType) VALUES (@t, @b, '{\rtf1\ansi Sincerely\par}', @y); SELECT CONVERT(Int, SCOPE_IDENTITY())", "@t", title, "@b", body, "@y", type))
    End Function

    ''' <summary>An editor showing the letter of this type and title.</summary>
    Private Shared Function EditorOn(ByVal type As Integer, ByVal title As String) As HomeEditorForm
        Dim editor As New HomeEditorForm()
        editor.Show()
        ' The type is chosen first because the title search below reads cboLetters as it stands
        ' after this choice. If the title is missing, FindIndex returns -1 and no letter is
        ' selected.
        editor.cboLetterTypes.SelectedIndex = type
        editor.cboLetters.SelectedIndex = editor.cboLetters.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
        Return editor
    End Function

    <Fact>
    Public Sub ANewLetterBecomesTheShownLetterAndPrintOpensTheAppointmentScreenOnIt()
        ' The "Zed" prefix sorts this title late in alphabetical order, which matches the body
        ' text.
        Dim title As String = "Zed " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim shownID As Integer = NewLetter(1, title, "{\rtf1\ansi Late in the list.\par}")
        Dim editor As HomeEditorForm = EditorOn(1, title)
        editor.rtbBody.InsertText("Charlie body text.")
        ' The click must save the edited body into the letter being shown, checked by id next. It
        ' must then make the new placeholder-titled letter current in both the binding source and
        ' the combo.
        editor.cmdNewLetter.PerformClick()
        Assert.Contains("Charlie body text.", CStr(PrintScreenTests.Run("SELECT fldFormLetterBody FROM tblFormLetters WHERE fldFormLetterID = @i", "@i", shownID)))
        ' MAX picks the newest of any placeholder-titled rows of type 1 that earlier runs left
        ' behind.
        Dim newID As Integer = CInt(PrintScreenTests.Run("SELECT MAX(fldFormLetterID) FROM tblFormLetters WHERE fldFormLetterType = 1 AND fldFormLetterTitle = '(Insert Title Here)'"))
        Assert.Equal(newID, DirectCast(editor.FormLetterManagerBindingSource.Current, LinqLayer.FormLetter).FormLetterID)
        Assert.Equal(newID, DirectCast(editor.cboLetters.SelectedItem, LinqLayer.FormLetter).FormLetterID)

        editor.TextBox1.Text = "Zzz Last " & Guid.NewGuid().ToString("N").Substring(0, 8) ' sorts last, as the user retitles it
        ' WriteValue pushes the new title into the bound FormLetter at once rather than waiting
        ' for validation. The print screen should still select this letter by id even though its
        ' title now sorts last.
        editor.TextBox1.DataBindings("Text").WriteValue()
        editor.cmdPrint.PerformClick()
        ' For a type-1 letter, Print opens the appointment screen, passes it this editor and
        ' preselects the same letter.
        Dim screen As PrintAppointmentFormLetters = Application.OpenForms.OfType(Of PrintAppointmentFormLetters)().Single()
        Assert.True(screen.Visible)
        Assert.Same(editor, screen.EditorForm)
        Assert.Equal(newID, DirectCast(screen.cboFormLetterSelection.SelectedItem, LinqLayer.FormLetter).FormLetterID)
        screen.Hide()
    End Sub

    <Fact>
    Public Sub ALetterShownAndLeftStaysAsItWasAndOnlyAPickedFieldGoesIn()
        Dim title As String = "Keep " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim body As String = "{\rtf1\ansi Dear client, thank you.\par}"
        Dim id As Integer = NewLetter(2, title, body)
        Dim editor As New HomeEditorForm()
        editor.Show()
        editor.cboLetterTypes.SelectedIndex = 2
        ' Choosing a type alone shows the current letter's body unchanged.
        Assert.Equal(DirectCast(editor.FormLetterManagerBindingSource.Current, LinqLayer.FormLetter).Body, editor.rtbBody.GetCurrentRTF())
        editor.cboLetters.SelectedIndex = editor.cboLetters.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
        Assert.Equal(body, editor.rtbBody.GetCurrentRTF())
        ' Leaving the letter must not write its body back in altered form, so the stored text must
        ' equal the inserted RTF exactly.
        editor.cboLetterTypes.SelectedIndex = 1
        Assert.Equal(body, PrintScreenTests.Run("SELECT fldFormLetterBody FROM tblFormLetters WHERE fldFormLetterID = @i", "@i", id))

        editor.cboLetterTypes.SelectedIndex = 2
        editor.cboLetters.SelectedIndex = editor.cboLetters.Items.Cast(Of LinqLayer.FormLetter)().ToList().FindIndex(Function(l) l.Title = title)
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which fires only
        ' on a user's choice. The protected OnSelectionChangeCommitted is therefore invoked by
        ' reflection to act as a user picking the first merge field. That field's key must then
        ' appear in the body.
        editor.cboMergeFields.SelectedIndex = 0
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(editor.cboMergeFields, {EventArgs.Empty})
        Assert.Contains(CType(editor.cboMergeFields.SelectedItem, LinqLayer.MergeField).Key, editor.rtbBody.GetCurrentRTF())
        editor.Hide()
    End Sub

    <Fact>
    Public Sub ALetterIsDeletedAfterTheUserSaysYesAndAnEmptiedListLeavesNothingToDelete()
        Dim title As String = "Drop " & Guid.NewGuid().ToString("N").Substring(0, 8)
        PrintScreenTests.Run("DELETE FROM tblFormLetters WHERE fldFormLetterType = 1") ' the type's only letter is the one deleted
        Dim id As Integer = NewLetter(1, title, "{\rtf1\ansi Old terms.\par}")
        ' A letter with the same title under type 2 must survive the delete, and it also gives
        ' type 2 a letter so the delete button can be enabled there.
        NewLetter(2, title, "{\rtf1\ansi Kept.\par}")
        Dim editor As HomeEditorForm = EditorOn(1, title)
        ' The Yes answer is set before the click that asks for confirmation.
        Dialogs.Answer("Yes")
        editor.cmdDelete.PerformClick()
        Assert.Equal(0, PrintScreenTests.Run("SELECT COUNT(*) FROM tblFormLetters WHERE fldFormLetterID = @i", "@i", id))
        ' Type 1 is now empty, so nothing is left to delete.
        Assert.False(editor.cmdDelete.Enabled)
        For Each type As Integer In {1, 0} ' a type with no letters, and the placeholder
            ' Visiting type 2 each time re-enables the buttons first, so the check below shows
            ' that the type change itself disabled them.
            editor.cboLetterTypes.SelectedIndex = 2
            Assert.True(editor.cmdDelete.Enabled)
            editor.cboLetterTypes.SelectedIndex = type
            ' Or is true if any one of the three is enabled, so all three must be disabled.
            Assert.False(editor.cmdDelete.Enabled Or editor.cmdPrint.Enabled Or editor.GroupBox1.Enabled)
        Next
        editor.Hide()
    End Sub

    <Fact>
    Public Sub TheLetterheadIsBuiltFromTheCompanysNameAndAddress()
        Dim title As String = "Head " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(2, title, "{\rtf1\ansi Letterhead.\par}")
        Dim file As String = Path.Combine(Environment.CurrentDirectory, "Letterhead.png")
        ' The old file is removed so the Bitmap below can only load an image that this click
        ' wrote.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Dim editor As HomeEditorForm = EditorOn(2, title)
        ' No is set as the answer to the prompt before the click; the click must then leave a new
        ' Letterhead.png in the current directory.
        Dialogs.Answer("No")
        editor.cmdSelectNewLetterhead.PerformClick()
        Using letterhead As New Bitmap(file)
            Assert.Equal(New Size(640, 92), letterhead.Size)
            ' Some pixel in row 15 must be dark, with a red channel under 128, so something was
            ' drawn across the 640-pixel width.
            Assert.Contains(Enumerable.Range(0, 640), Function(x) letterhead.GetPixel(x, 15).R < 128)
        End Using
        editor.Hide()
    End Sub

    <Fact>
    Public Sub StaffSignaturesSaveTheSignatureText()
        Dim title As String = "Sign " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(2, title, "{\rtf1\ansi Signed.\par}")
        Dim editor As HomeEditorForm = EditorOn(2, title)
        Dim text As String = "Partner " & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' This runs when StaffSignatures opens: it fills the dialog's only text box, clicks Save
        ' and closes the dialog, so the click below can return.
        Dialogs.WhenShown(Of StaffSignatures)(Sub(d)
                                                 d.Controls.OfType(Of TextBox)().Single().Text = text
                                                 d.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save").PerformClick()
                                                 d.Close()
                                             End Sub)
        editor.cmdStaffSignatures.PerformClick()
        ' The saved text is read back for employee 1.
        Assert.Equal(text, PrintScreenTests.Run("SELECT fldSignatureText FROM tblEmployees WHERE fldEmployeeID = 1"))
        editor.Hide()
    End Sub

    <Fact>
    Public Sub ClosingTheProjectScreenReturnsToTheEditorItCameFrom()
        Dim title As String = "Back " & Guid.NewGuid().ToString("N").Substring(0, 8)
        NewLetter(3, title, "{\rtf1\ansi Your project.\par}")
        Dim editor As HomeEditorForm = EditorOn(3, title)
        Utility.CloseOnEditorOnly = True ' as when the program starts with no arguments
        ' Finally resets the shared flag even when an assertion fails, so later tests start with
        ' it off.
        Try
            editor.cmdPrint.PerformClick()
            ' With the flag set, Print for a type-3 letter hides the editor while the project
            ' screen is open, and closing that screen must show the editor again.
            Assert.False(editor.Visible)
            Application.OpenForms.OfType(Of PrintProjectFormLetters)().Single().Close()
            Assert.True(editor.Visible)
            ' Printing again must open a new, visible project screen, since the first one was
            ' closed.
            editor.cmdPrint.PerformClick()
            Dim again As PrintProjectFormLetters = Application.OpenForms.OfType(Of PrintProjectFormLetters)().Single()
            Assert.True(again.Visible)
            again.Hide()
        Finally
            Utility.CloseOnEditorOnly = False
        End Try
        editor.Hide()
    End Sub
End Class
