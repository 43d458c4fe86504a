''' <summary>
''' Edits the form letters of one letter type at a time. Picking a type builds LetterList and
''' FieldList, and the binding source shows a title-sorted copy of LetterList. When the current
''' letter changes, Save first writes the editors back into the letter being left, and then the new
''' letter's RTF body and signature are loaded into two editors. Save also runs before a type
''' change, a new letter, an image insert and printing. The print screens are created on demand,
''' hide the editor and report back through ExitApplication and CloseWindow, and a one-shot timer
''' may open one straight from the first command-line argument. The ReplaceMergeField overloads swap
''' FieldList's merge keys in a text for contact, appointment or project values.
''' </summary>
Public Class HomeEditorForm
    ''' <summary>
    ''' The letter whose text is in the editors. CurrentChanged sets it only when the binding source
    ''' has a current item. Save writes the editors into it, and the delete prompt and the print
    ''' screens use its FormLetterID.
    ''' </summary>
    Dim currentLetter As LinqLayer.FormLetter
    ''' <summary>
    ''' Letters of the selected letter type. It is replaced by a new manager after each add, delete
    ''' or type change. The binding source is bound to a sorted ToList copy of it, not to the
    ''' manager itself.
    ''' </summary>
    Dim LetterList As LinqLayer.FormLetterManager
    ''' <summary>
    ''' Merge fields of the selected type, from GetFormLetterFields. Every ReplaceMergeField
    ''' overload walks it, so only the keys of fields in this list are replaced, and in this list's
    ''' order. It stays Nothing until a type above index 0 is picked.
    ''' </summary>
    Dim FieldList As List(Of LinqLayer.MergeField)
    ''' <summary>
    ''' Print screens, each created on first use and kept for reuse until it is disposed. The
    ''' command-line start in Timer1_Tick also sets them.
    ''' </summary>
    Dim ContactFormLetterForm As PrintContactFormLetters
    Dim AppointmentFormLetterForm As PrintAppointmentFormLetters
    Dim ProjectFormLetterForm As PrintProjectFormLetters

    Private Sub HomeEditorForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' When the editor is the app's own window, closing it closes and disposes every other open
        ' form and then ends the process with End. No later form events run after that. The loop
        ' walks a copy of OpenForms, because each Close takes a form out of it.
        ' Timer1_Tick clears this flag when a print screen is opened from the command line.
        If Utility.CloseOnEditorOnly = True Then
            For Each frm As Form In My.Application.OpenForms.Cast(Of Form)().ToList()
                If Not (frm.IsDisposed) Then
                    ' Skips the editor by Name, since it is the form already closing.
                    If frm.Name <> Me.Name Then
                        frm.Close()
                        frm.Dispose()
                    End If
                End If
            Next
            End
        End If

    End Sub

    ''' <summary>
    ''' Runs once at start: it hooks unhandled errors, shows progress and registers this form as
    ''' Utility.HomeForm. The command line is handled later in Timer1_Tick, which also hides the
    ''' progress.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Utility.HandleUnhandled()
        Utility.DisplayProgress("Loading...", 100, 0)
        Utility.HomeForm = Me
        ' Index 0 is the "no type" entry. Setting it raises cboLetterTypes_SelectedIndexChanged,
        ' where Save returns at once because currentLetter is Nothing. Both lists are still
        ' Nothing, so only the empty-list check at the end of that handler can act.
        cboLetterTypes.SelectedIndex = 0

        ' Timer1_Tick turns the timer off on its first tick, so the command-line step runs once,
        ' after Load has returned.
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Reacts to a new current letter, and is also called directly with Nothing when a list ends up
    ''' empty. Save runs first while currentLetter still refers to the letter being left. Only then
    ''' is currentLetter switched and the editors reloaded. In the other order, the old edits would
    ''' be lost or written into the new letter.
    ''' </summary>
    Private Sub FormLetterManagerBindingSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FormLetterManagerBindingSource.CurrentChanged
        Save()
        If (FormLetterManagerBindingSource.Current Is Nothing) Then
            ' With no letter, every editing control is disabled but cmdNewLetter is left as it is,
            ' so a letter can still be added to the selected type.
            GroupBox1.Enabled = False
            GroupBox2.Enabled = False
            GroupBox3.Enabled = False
            cmdDelete.Enabled = False
            cmdExtra.Enabled = False
            cmdPrint.Enabled = False
            cmdSave.Enabled = False
            cmdStaffSignatures.Enabled = False
            cboLetters.Enabled = False
            cboMergeFields.Enabled = False
            CheckBox1.Enabled = False
            CheckBox2.Enabled = False
            CheckBox3.Enabled = False
            cmdSelectNewLetterhead.Enabled = False
        Else
            GroupBox1.Enabled = True
            GroupBox2.Enabled = True
            GroupBox3.Enabled = True
            cmdDelete.Enabled = True
            cmdExtra.Enabled = True
            cmdNewLetter.Enabled = True
            cmdPrint.Enabled = True
            cmdSave.Enabled = True
            cmdStaffSignatures.Enabled = True
            cboLetters.Enabled = True
            cboMergeFields.Enabled = True
            CheckBox1.Enabled = True
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
            cmdSelectNewLetterhead.Enabled = True

            Dim selectedLetter As LinqLayer.FormLetter = DirectCast(FormLetterManagerBindingSource.Current, LinqLayer.FormLetter)
            Me.currentLetter = selectedLetter

            ' Body is loaded as RTF with no fallback. A signature that fails to load as RTF, such
            ' as one stored as plain text, is shown as plain text instead, and Save later writes
            ' it back as RTF.
            rtbBody.SetCurrentRTF(selectedLetter.Body)
            Try : rtbSignature.SetCurrentRTF(selectedLetter.Signature)
            Catch ex As Exception : rtbSignature.SetCurrentText(selectedLetter.Signature) : End Try
        End If

    End Sub

    ''' <summary>
    ''' Handles SelectionChangeCommitted, so it fires only on a user pick and not when the
    ''' merge-field list is rebound. The inserted Key is the same text the ReplaceMergeField
    ''' overloads search for.
    ''' </summary>
    Private Sub cboMergeFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMergeFields.SelectionChangeCommitted

        ' A committed pick can still leave no item selected, shown as index -1.
        If cboMergeFields.SelectedIndex > -1 Then
            Dim TargetMergeField As LinqLayer.MergeField = DirectCast(cboMergeFields.SelectedItem, LinqLayer.MergeField)
            rtbBody.InsertText(TargetMergeField.Key)
        End If

    End Sub

    ''' <summary>
    ''' The combo index doubles as the letter type. Index 0, or -1 with nothing picked, clears the
    ''' lists; any higher index is cast to Form_Letter_Type, so the combo's item order must match
    ''' that enum's values. For example, index 3 builds a manager for type value 3, and
    ''' cmdPrint_Click sends index 3 to the project print screen.
    ''' </summary>
    Private Sub cboLetterTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLetterTypes.SelectedIndexChanged

        ' Writes the shown letter into the old LetterList before that list is cleared or replaced
        ' below.
        Save()

        If cboLetterTypes.SelectedIndex <= 0 Then
            If Not (LetterList Is Nothing) Then
                LetterList.Clear()
                ' The bound list is a copy of LetterList, so it is emptied too.
                FormLetterManagerBindingSource.Clear()
                FormLetterManagerBindingSource.ResetBindings(False)
            End If
            If Not (FieldList Is Nothing) Then
                FieldList.Clear()
                MergeFieldBindingSource.ResetBindings(True)
            End If
        Else
            ' New letters are allowed as soon as a real type is selected, even when that type has
            ' no letters yet.
            cmdNewLetter.Enabled = True
            Dim LetterType As Integer = cboLetterTypes.SelectedIndex
            LetterList = New LinqLayer.FormLetterManager(CType(LetterType, LinqLayer.FormLetter.Form_Letter_Type))
            ' Rebinding to a list shorter than the position throws (seen under Mono), so the
            ' position is first kept within the new list.
            FormLetterManagerBindingSource.Position = Math.Min(FormLetterManagerBindingSource.Position, LetterList.Count - 1)
            ' Letters are ordered by Title. Positions in this binding source refer to this order.
            FormLetterManagerBindingSource.DataSource = (From FormLetterItem In LetterList Order By FormLetterItem.Title).ToList()
            FormLetterManagerBindingSource.ResetBindings(False)
            ' The rebound box selects nothing (seen under Mono); it is set to the letter shown.
            cboLetters.SelectedIndex = FormLetterManagerBindingSource.Position

            ' FieldList keeps the manager's order, which is the order the replacements run in;
            ' only the bound copy is sorted by Description for the combo.
            FieldList = LetterList.GetFormLetterFields(LetterType)
            MergeFieldBindingSource.DataSource = (From FieldItem In FieldList Order By FieldItem.Description).ToList()
            MergeFieldBindingSource.ResetBindings(False)
        End If
        ' An emptied list raises no CurrentChanged (seen under Mono), so the editor is set here
        ' as for no letter.
        If FormLetterManagerBindingSource.Count = 0 Then FormLetterManagerBindingSource_CurrentChanged(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Loads an image file into the current letter's SignatureGraphic, then rebinds and returns to
    ''' the same letter. Save runs first so the editors' text is already in the letter when the
    ''' rebinding below triggers CurrentChanged.
    ''' </summary>
    Private Sub cmdInsertGraphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsert.Click
        Save()
        Dim MySearch As New OpenFileDialog
        MySearch.Filter = "Image Files (PNG, JPG, JPEG, BMP, GIF) |*.jpg;*.jpeg;*.bmp;*.png;*.gif|All Files |*.*"
        MySearch.Title = "Select an Image File"
        Dim myResult As DialogResult = MySearch.ShowDialog

        If myResult = Windows.Forms.DialogResult.OK Then
            Dim myFile As New System.IO.FileInfo(MySearch.FileName)
            If myFile.Exists = False Then Return

            ' 1024 * 15 is 15,360 bytes. A 40,000-byte file passes this test, and 40000 \ 1024 is
            ' integer division giving 39, so the message reads 39 kb and Math.Round has no
            ' fraction left to round.
            If myFile.Length > (1024 * 15) Then
                Dim myMessage As String = "You selected a file with a size of {0} kb." & vbCrLf & "A file this size will dramatically affect performance and could cause 'Out of Memory' errors." & vbCrLf & vbCrLf & "A file size under 15 kb is recommended." & vbCrLf & "Do you want to continue?"
                Dim fileSize As Double = CLng(Double.Parse(myFile.Length)) \ 1024
                If MsgBox(String.Format(myMessage, Math.Round(fileSize, 2)), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Continue?") = MsgBoxResult.No Then Return
            End If

            Try
                ' The blank 1 by 1 bitmap is set first, so if loading the file throws, the letter
                ' keeps the blank image rather than its old one.
                currentLetter.SignatureGraphic = New Bitmap(1, 1)
                ' Image.FromFile keeps the file open for as long as the image lives.
                Dim myImage As Image = Image.FromFile(myFile.FullName)
                currentLetter.SignatureGraphic = myImage
            Catch ex As Exception : MsgBox("Unable to process the selected image file : " & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Error Opening Image") : End Try

        End If

        ' Runs whether or not a file was chosen. The index is read before ResetBindings, then the
        ' cursor walks from the first item myIndex steps back to it and the combo is synced. With
        ' no current letter, IndexOf gives -1 and the loop does not run. Each move raises
        ' CurrentChanged, which calls Save.
        Dim myIndex As Integer = FormLetterManagerBindingSource.IndexOf(FormLetterManagerBindingSource.Current)
        FormLetterManagerBindingSource.ResetBindings(False)
        FormLetterManagerBindingSource.MoveFirst()
        For i = 1 To myIndex : FormLetterManagerBindingSource.MoveNext() : Next
        cboLetters.SelectedIndex = FormLetterManagerBindingSource.Position

    End Sub

    ''' <summary>
    ''' Replaces Letterhead.png with either a chosen image file or a letterhead generated from text.
    ''' </summary>
    Private Sub cmdSelectNewLetterhead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectNewLetterhead.Click
        Dim myMessage As String = "Would you like to select a Letterhead image file?" & vbCrLf & "Click Yes to select an image, No to auto-generate a letterhead, or Cancel to do nothing"
        ' AbortRetryIgnore (2) Or OkCancel (1) gives 3, the value of YesNoCancel, so the box
        ' offers the Yes, No and Cancel that the prompt describes. Cancel matches neither branch
        ' below, and nothing happens.
        Dim MySelection As MsgBoxResult = MsgBox(myMessage, MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "Select a file?")

        If MySelection = MsgBoxResult.Yes Then

            Dim MySearch As New OpenFileDialog
            MySearch.Filter = "Image Files (PNG, JPG, JPEG, BMP, GIF) |*.jpg;*.jpeg;*.bmp;*.png;*.gif|All Files |*.*"
            MySearch.Title = "Select an Image File"
            Dim myResult As DialogResult = MySearch.ShowDialog

            If myResult = Windows.Forms.DialogResult.OK Then
                Dim myFile As New System.IO.FileInfo(MySearch.FileName)
                If myFile.Exists = False Then Return

                ' Same 15,360-byte limit and whole-kilobyte figure as in cmdInsertGraphic_Click.
                If myFile.Length > (1024 * 15) Then
                    Dim myMessage1 As String = "You selected a file with a size of {0} kb." & vbCrLf & "A file this size will dramatically affect performance and could cause 'Out of Memory' errors." & vbCrLf & vbCrLf & "A file size under 15 kb is recommended." & vbCrLf & "Do you want to continue?"
                    Dim fileSize As Double = CLng(Double.Parse(myFile.Length)) \ 1024
                    If MsgBox(String.Format(myMessage1, Math.Round(fileSize, 2)), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Continue?") = MsgBoxResult.No Then Return
                End If

                ' Bitmap.FromFile returns an Image that is converted to Bitmap for SaveImage; a
                ' file that cannot be read or converted ends in this Catch.
                Try : SaveImage(Bitmap.FromFile(myFile.FullName))
                Catch ex As Exception : MsgBox("Unable to process the selected image file : " & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Error Opening Image") : End Try

            End If
        ElseIf MySelection = MsgBoxResult.No Then

            ' SaveImage reports its own save errors, so this Catch sees only failures from
            ' CreateLetterheadFromText.
            Try : SaveImage(FormLetterTemplate.CreateLetterheadFromText)
            Catch ex As Exception : MsgBox("Unable to auto-generate letterhead image :" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing) : End Try

        End If
    End Sub

    Private Sub cmdNewLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewLetter.Click

        ' The letter shown is saved before LetterList is replaced below.
        Save()
        ' The new letter gets fixed defaults: no letterhead graphic, no staff signatures, not
        ' printed on letterhead, and a placeholder title, body and signature.
        Dim NewLetter As LinqLayer.FormLetter = LetterList.AddNew()
        ' A throwaway RichTextBox turns the plain placeholders into RTF. CurrentChanged can then
        ' load Body with SetCurrentRTF, which has no plain-text fallback.
        Using myText As New RichTextBox
            ' Stores the combo index as the type, by the same index-to-type rule as
            ' cboLetterTypes_SelectedIndexChanged.
            NewLetter.FormLetterType = cboLetterTypes.SelectedIndex
            NewLetter.UseLetterheadGraphic = False
            NewLetter.UseStaffSignatures = False
            NewLetter.PrintOnLetterhead = False
            NewLetter.Title = "(Insert Title Here)"
            myText.Text = "(Insert Body Text Here)"
            NewLetter.Body = myText.Rtf
            myText.Text = "(Insert Signature Here)"
            NewLetter.Signature = myText.Rtf
        End Using
        ' The search below matches on NewLetter.FormLetterID as it stands after this Save.
        LetterList.Save(NewLetter)

        ' A fresh manager re-reads the type's letters so the new one is in the list, placed
        ' wherever its placeholder title sorts.
        LetterList = New LinqLayer.FormLetterManager(cboLetterTypes.SelectedIndex)
        FormLetterManagerBindingSource.DataSource = (From FormLetterItem In LetterList Order By FormLetterItem.Title).ToList()
        Dim myCurrentID As Integer = 0
        Dim myTimeOut As Integer = 0

        ' This walks from the first item and stops when the current item's ID equals the new
        ' letter's ID, or gives up on the 50th pass.
        FormLetterManagerBindingSource.MoveFirst()
        While myCurrentID <> NewLetter.FormLetterID
            myTimeOut += 1
            ' myTimeOut counts passes, and the 50th pass exits before reading Current. Pass n
            ' reads position n-1, so only positions 0 to 48 are checked; a new letter sorted to
            ' position 60 leaves the cursor at 49.
            If myTimeOut = 50 Then Exit While
            Dim myCurrentLetter As LinqLayer.FormLetter = DirectCast(FormLetterManagerBindingSource.Current, LinqLayer.FormLetter)
            ' On an empty list Current is Nothing and myCurrentID keeps its last value, so the
            ' loop runs out at 50.
            If myCurrentLetter IsNot Nothing Then
                myCurrentID = myCurrentLetter.FormLetterID
            End If
            If myCurrentID <> NewLetter.FormLetterID Then FormLetterManagerBindingSource.MoveNext()
        End While
        ' Syncs the letter combo to the position found, or to wherever the search stopped.
        cboLetters.SelectedIndex = FormLetterManagerBindingSource.Position

    End Sub

    ''' <summary>
    ''' Saves, then closes; with CloseOnEditorOnly set, FormClosing then closes every other form and
    ''' ends the program.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Save()
        Close()
    End Sub

    ''' <summary>
    ''' Asks by FormLetterID and, after Yes, deletes the shown letter, rebuilds LetterList and binds
    ''' a fresh sorted copy.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Dim myMessage As String = String.Format("Do you wish to delete Form Letter ({0})?", currentLetter.FormLetterID)
        Dim MyResponse As MsgBoxResult = MsgBox(myMessage, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Delete?")
        If MyResponse = MsgBoxResult.No Then Return
        LetterList.Delete(currentLetter)
        LetterList = New LinqLayer.FormLetterManager(cboLetterTypes.SelectedIndex)
        FormLetterManagerBindingSource.Position = Math.Min(FormLetterManagerBindingSource.Position, LetterList.Count - 1)
        FormLetterManagerBindingSource.DataSource = (From FormLetterItem In LetterList Order By FormLetterItem.Title).ToList()
        ' The position was clamped to the refreshed list's last index before rebinding;
        ' MovePrevious then steps one place toward the start, stopping at the first letter.
        FormLetterManagerBindingSource.MovePrevious()
        cboLetters.SelectedIndex = FormLetterManagerBindingSource.Position
        ' With the type's last letter gone no CurrentChanged is raised (seen under Mono).
        If FormLetterManagerBindingSource.Count = 0 Then FormLetterManagerBindingSource_CurrentChanged(Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Writes the shown letter, then opens the print screen for the type index: 1 for appointments,
    ''' 2 for the contact print screen, 3 for projects. Index 0 or any other index only shows a
    ''' message.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Save()
        Select Case cboLetterTypes.SelectedIndex

            Case 1 : GetAppointmentFormLetters()
            Case 2 : GetClientServiceFormLetters()
            Case 3 : GetProjectFormLetters()
            Case Else : MsgBox("Please select a valid Letter Type", MsgBoxStyle.Information, "Select a Letter Type")
        End Select

    End Sub

    ''' <summary>
    ''' Shown modally, so the editor waits until the staff signature dialog closes.
    ''' </summary>
    Private Sub cmdStaffSignatures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStaffSignatures.Click
        Dim myForm As New StaffSignatures() : myForm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Checking CheckBox1 turns off the signature picture and its image button; unchecking turns
    ''' them back on.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        pSig.Enabled = Not (CheckBox1.Checked)
        cmdInsert.Enabled = Not (CheckBox1.Checked)
    End Sub

    ''' <summary>
    ''' Handler for a print screen's ExitApplication. Closing the editor runs FormClosing, which
    ''' ends the program only while CloseOnEditorOnly is True. The disposed check covers an event
    ''' raised after the editor is gone.
    ''' </summary>
    Private Sub OnCloseApplication()
        If Me.IsDisposed Then Return
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handler for a print screen's CloseWindow; it brings the hidden editor back. Opacity is set
    ''' as well because a command-line start hides the editor without setting it.
    ''' </summary>
    Private Sub OnCloseWindow()
        If Me.IsDisposed Then Return
        Me.Visible = True
        Opacity = 1
    End Sub

    ''' <summary>
    ''' Acts once on the first command-line argument, case-insensitively and by substring, testing
    ''' "appointments", then "clients", then "projects". An argument such as "/Clients" opens the
    ''' contact print screen. The flag below is cleared for any argument, even one that matches no
    ''' screen.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False

        If My.Application.CommandLineArgs.Count > 0 Then

            Utility.CloseOnEditorOnly = False

            If My.Application.CommandLineArgs(0).ToLower.Contains("appointments") Then

                ' The editor stays loaded but hidden, serving as EditorForm for the print screen,
                ' until OnCloseWindow shows it again.
                Me.Visible = False
                AppointmentFormLetterForm = New PrintAppointmentFormLetters
                AddHandler AppointmentFormLetterForm.ExitApplication, AddressOf OnCloseApplication
                AddHandler AppointmentFormLetterForm.CloseWindow, AddressOf OnCloseWindow
                AppointmentFormLetterForm.EditorForm = Me
                AppointmentFormLetterForm.Show()

            ElseIf My.Application.CommandLineArgs(0).ToLower.Contains("clients") Then

                Me.Visible = False
                ContactFormLetterForm = New PrintContactFormLetters
                AddHandler ContactFormLetterForm.ExitApplication, AddressOf OnCloseApplication
                AddHandler ContactFormLetterForm.CloseWindow, AddressOf OnCloseWindow
                ContactFormLetterForm.EditorForm = Me
                ContactFormLetterForm.Show()

            ElseIf My.Application.CommandLineArgs(0).ToLower.Contains("projects") Then

                Me.Visible = False
                ProjectFormLetterForm = New PrintProjectFormLetters
                AddHandler ProjectFormLetterForm.ExitApplication, AddressOf OnCloseApplication
                AddHandler ProjectFormLetterForm.CloseWindow, AddressOf OnCloseWindow
                ProjectFormLetterForm.EditorForm = Me
                ProjectFormLetterForm.Show()

            Else
                ' An argument that matches no screen leaves the editor as the main window, shown
                ' here by full Opacity.
                Opacity = 1
            End If

        Else
            Opacity = 1
        End If
        ' Reached on every path, so the progress shown in Form1_Load is always hidden.
        Utility.HideProgress()
    End Sub

    ''' <summary>
    ''' Checking CheckBox2 unchecks and locks CheckBox3; unchecking CheckBox2 unlocks it but leaves
    ''' it unchecked.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            CheckBox3.Enabled = False : CheckBox3.Checked = False
        Else
            CheckBox3.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the editors' RTF into currentLetter and saves it through LetterList; only Body and
    ''' Signature are copied here. It does nothing until both a letter and a list exist, so every
    ''' handler can call it before a letter is loaded. If reading an editor throws, that field keeps
    ''' its previous value and the save still runs.
    ''' </summary>
    Private Sub Save()
        If currentLetter Is Nothing Or LetterList Is Nothing Then Return
        Try : currentLetter.Body = rtbBody.GetCurrentRTF
        Catch ex As Exception : End Try
        Try : currentLetter.Signature = rtbSignature.GetCurrentRTF
        Catch ex As Exception : End Try
        LetterList.Save(currentLetter)
    End Sub

    ''' <summary>
    ''' Hides the editor and shows the project print screen, creating the screen when it is Nothing
    ''' or disposed; the screen reaches the editor through EditorForm and its two events.
    ''' </summary>
    Private Sub GetProjectFormLetters()
        Me.Visible = False

        If ProjectFormLetterForm Is Nothing OrElse ProjectFormLetterForm.IsDisposed Then
            ProjectFormLetterForm = New PrintProjectFormLetters
        End If

        AddHandler ProjectFormLetterForm.ExitApplication, AddressOf OnCloseApplication
        AddHandler ProjectFormLetterForm.CloseWindow, AddressOf OnCloseWindow
        ProjectFormLetterForm.EditorForm = Me
        ProjectFormLetterForm.Show()

        ' This picks the letter shown in the print screen's letter list by its FormLetterID. Any
        ' failure is ignored, and that screen keeps its own selection.
        Try : ProjectFormLetterForm.cboFormLetter.SelectedValue = currentLetter.FormLetterID : Catch ex As Exception : End Try

    End Sub

    ''' <summary>
    ''' Same steps as GetProjectFormLetters for the contact print screen; the Nothing and disposed
    ''' checks are split in two but give the same result.
    ''' </summary>
    Private Sub GetClientServiceFormLetters()
        Me.Visible = False

        If ContactFormLetterForm Is Nothing Then
            ContactFormLetterForm = New PrintContactFormLetters
        End If

        If ContactFormLetterForm.IsDisposed = True Then
            ContactFormLetterForm = New PrintContactFormLetters
        End If

        AddHandler ContactFormLetterForm.ExitApplication, AddressOf OnCloseApplication
        AddHandler ContactFormLetterForm.CloseWindow, AddressOf OnCloseWindow
        ContactFormLetterForm.EditorForm = Me
        ContactFormLetterForm.Show()

        Try : ContactFormLetterForm.cboFormLetter.SelectedValue = currentLetter.FormLetterID : Catch ex As Exception : End Try

    End Sub

    ''' <summary>
    ''' Same steps for the appointment print screen, whose letter list is cboFormLetterSelection.
    ''' </summary>
    Private Sub GetAppointmentFormLetters()
        Me.Visible = False

        If AppointmentFormLetterForm Is Nothing Then
            AppointmentFormLetterForm = New PrintAppointmentFormLetters
        End If

        If AppointmentFormLetterForm.IsDisposed = True Then
            AppointmentFormLetterForm = New PrintAppointmentFormLetters
        End If

        AddHandler AppointmentFormLetterForm.ExitApplication, AddressOf OnCloseApplication
        AddHandler AppointmentFormLetterForm.CloseWindow, AddressOf OnCloseWindow
        AppointmentFormLetterForm.EditorForm = Me
        AppointmentFormLetterForm.Show()

        Try : AppointmentFormLetterForm.cboFormLetterSelection.SelectedValue = currentLetter.FormLetterID : Catch ex As Exception : End Try

    End Sub

    ''' <summary>
    ''' Loads the contacts for ContactID and merges currentField against each, keeping only the last
    ''' result. With no contact it returns the empty string, and the manager is disposed on leaving
    ''' Using.
    ''' </summary>
    Private Function InsertFieldData(ByVal ContactID As Integer, ByVal Appt As LinqLayer.Schedule, ByVal currentField As String) As String
        Dim myText As String = ""
        Using myPerson As New LinqLayer.ContactManager(ContactID)
            For Each Person As LinqLayer.Contact In myPerson
                myText = ReplaceMergeField(currentField, Person, Appt)
            Next
        End Using
        Return myText
    End Function

    ''' <summary>
    ''' Same as the appointment overload but with contact values only.
    ''' </summary>
    Private Function InsertFieldData(ByVal ContactID As Integer, ByVal currentField As String) As String
        Dim myText As String = ""
        Using myPerson As New LinqLayer.ContactManager(ContactID)
            For Each Person As LinqLayer.Contact In myPerson
                myText = ReplaceMergeField(currentField, Person)
            Next
        End Using
        Return myText
    End Function

    ''' <summary>
    ''' Same as the appointment overload but with project values.
    ''' </summary>
    Private Function InsertFieldData(ByVal ContactID As Integer, ByVal Project As LinqLayer.Project, ByVal currentField As String) As String
        Dim myText As String = ""
        Using myPerson As New LinqLayer.ContactManager(ContactID)
            For Each Person As LinqLayer.Contact In myPerson
                myText = ReplaceMergeField(currentField, Person, Project)
            Next
        End Using
        Return myText
    End Function

    ''' <summary>
    ''' For each field in FieldList, every occurrence of its Key in the text is replaced with an
    ''' appointment or contact value, and keys of fields not handled here stay as they are.
    ''' String.Replace is case-sensitive, and a Nothing value removes the key.
    ''' </summary>
    Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact, ByVal Appt As LinqLayer.Schedule) As String

        Dim myField As String = text
        For Each field As LinqLayer.MergeField In FieldList

            Select Case field.FieldID
                Case LinqLayer.MergeField.MergeFieldName.AppointmentDate
                    myField = myField.Replace(field.Key, Appt.ScheduleDate.ToShortDateString) ' Insert Date here

                Case LinqLayer.MergeField.MergeFieldName.AppointmentStartTime
                    myField = myField.Replace(field.Key, Appt.ScheduleBegin.ToShortTimeString) ' Insert time here

                Case LinqLayer.MergeField.MergeFieldName.AppointmentDuration
                    ' Hours and Minutes are parts of the span, not totals. 9:00 to 10:45 gives "1
                    ' Hours, 45 Minutes", and a 26-hour span shows only 2 hours because Days is
                    ' not used.
                    Dim MyDuration As TimeSpan = Appt.ScheduleEnd.Subtract(Appt.ScheduleBegin)
                    myField = myField.Replace(field.Key, String.Format("{0} Hours, {1} Minutes", MyDuration.Hours, MyDuration.Minutes)) ' Insert duration here

                Case LinqLayer.MergeField.MergeFieldName.AppointmentNotes
                    myField = myField.Replace(field.Key, Appt.Notes) ' Insert notes here

                Case LinqLayer.MergeField.MergeFieldName.ClientSalutation
                    Dim mystring As String = ""

                    ' Uses the first non-blank of Salutation, PrintAs, FirstName, LastName and
                    ' CompanyName; with blank Salutation and PrintAs and FirstName "Ann", "Ann" is
                    ' used. VB's Trim turns Nothing into "", so a Nothing value also counts as
                    ' blank.
                    mystring = Person.Salutation
                    If Trim(mystring) = "" Then
                        mystring = Person.PrintAs
                    End If
                    If Trim(mystring) = "" Then
                        mystring = Person.FirstName
                    End If
                    If Trim(mystring) = "" Then
                        mystring = Person.LastName
                    End If
                    If Trim(mystring) = "" Then
                        mystring = Person.CompanyName
                    End If

                    myField = myField.Replace(field.Key, mystring) ' Insert NAME here

                Case LinqLayer.MergeField.MergeFieldName.CurrentYear
                    ' CurrentYear comes from the appointment's start, not from today, and the
                    ' Integer is converted to text for Replace.
                    myField = myField.Replace(field.Key, Appt.ScheduleBegin.Year) ' Insert year here

                Case LinqLayer.MergeField.MergeFieldName.CurrentDate

                Case LinqLayer.MergeField.MergeFieldName.CurrentStaff
                    ' Uses only the first employee returned for the appointment's EmployeeID.
                    Using staffmanager As New LinqLayer.EmployeeManager(Appt.EmployeeID)
                        For Each staff As LinqLayer.Employee In staffmanager
                            myField = myField.Replace(field.Key, staff.FullName) ' Insert name here
                            Exit For
                        Next
                    End Using

                Case LinqLayer.MergeField.MergeFieldName.DateandTimeofAppttoClient
                    myField = myField.Replace(field.Key, Appt.ScheduleBegin.ToLongDateString) ' Insert date here

                Case LinqLayer.MergeField.MergeFieldName.AppointmentType
                    ' Scans all event types for the appointment's ScheduleTypeID; with no match
                    ' the key is left in the text.
                    Using eventTypes As New LinqLayer.EventTypeManager
                        For Each item As LinqLayer.EventType In eventTypes
                            If item.EventTypeID = Appt.ScheduleTypeID Then
                                myField = myField.Replace(field.Key, item.Description) 'insert type here
                                Exit For
                            End If
                        Next
                    End Using


            End Select
        Next

        Return myField

    End Function

    ''' <summary>
    ''' Uses the same Key-by-Key replacement as the appointment overload. Here ClientSalutation
    ''' inserts Salutation alone, without that overload's fallback chain.
    ''' </summary>
    Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact) As String
        Dim myField As String = text

        For Each field As LinqLayer.MergeField In FieldList
            Select Case field.FieldID
                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberExtra2
                    myField = myField.Replace(field.Key, Person.ExtraPhone2)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberExtra2Desc
                    myField = myField.Replace(field.Key, Person.ExtraPhone2Desc)

                Case LinqLayer.MergeField.MergeFieldName.Pager
                    myField = myField.Replace(field.Key, Person.Pager)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberCustomerService
                    myField = myField.Replace(field.Key, Person.CustServPhone)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberTechSupport
                    myField = myField.Replace(field.Key, Person.TechSupportPhone)

                Case LinqLayer.MergeField.MergeFieldName.ClientSocialSecurityNumber
                    myField = myField.Replace(field.Key, Person.SocialSecurityNum)

                Case LinqLayer.MergeField.MergeFieldName.ClientTIN
                    myField = myField.Replace(field.Key, Person.FEIN)

                Case LinqLayer.MergeField.MergeFieldName.CustomerNumber
                    myField = myField.Replace(field.Key, Person.CustomerNumber)

                Case LinqLayer.MergeField.MergeFieldName.AccountNumber
                    myField = myField.Replace(field.Key, Person.AccountNumber)

                Case LinqLayer.MergeField.MergeFieldName.AddressLine1
                    myField = myField.Replace(field.Key, Person.AddressLine1)

                Case LinqLayer.MergeField.MergeFieldName.AddressLine2
                    myField = myField.Replace(field.Key, Person.AddressLine2)

                Case LinqLayer.MergeField.MergeFieldName.City
                    myField = myField.Replace(field.Key, Person.City)

                Case LinqLayer.MergeField.MergeFieldName.StateName
                    myField = myField.Replace(field.Key, Person.StateName)

                Case LinqLayer.MergeField.MergeFieldName.ZipCode
                    myField = myField.Replace(field.Key, Person.ZipCode)

                Case LinqLayer.MergeField.MergeFieldName.ClientEmail
                    myField = myField.Replace(field.Key, Person.EmailAddress)

                Case LinqLayer.MergeField.MergeFieldName.ClientWebite
                    If Person.WebAddress.Split("#"c).Count > 1 Then myField = myField.Replace(field.Key, Person.WebAddress.Split("#"c)(1).ToLower)
                    'this field is stored as a combination of text#address; the part after the first # is printed.
                    'If there is no # then nothing is printed

                Case LinqLayer.MergeField.MergeFieldName.AssignedTeamMember
                    ' There is no Exit For, but once the first employee's name replaces the key no
                    ' key is left, so later employees change nothing and the first one wins.
                    Using staffmanager As New LinqLayer.EmployeeManager(Person.AssignedEmpID)
                        For Each member As LinqLayer.Employee In staffmanager
                            myField = myField.Replace(field.Key, member.FullName)
                        Next
                    End Using

                Case LinqLayer.MergeField.MergeFieldName.FYEndDate
                    myField = myField.Replace(field.Key, Person.FYEnding.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.EntityType
                    Using entitymanager As New LinqLayer.EntityTypeManager
                        For Each type As LinqLayer.EntityType In entitymanager
                            If type.EntityTypeID = Person.EntityTypeID Then
                                myField = myField.Replace(field.Key, type.Description)
                                Exit For
                            End If
                        Next
                    End Using

                Case LinqLayer.MergeField.MergeFieldName.ClientType
                    Using professionsmanager As New LinqLayer.ProfessionManager
                        For Each type As LinqLayer.Profession In professionsmanager
                            If type.ProfessionID = Person.ProfessionID Then
                                myField = myField.Replace(field.Key, type.Description)
                                Exit For
                            End If
                        Next
                    End Using

                ' Program status, category and category description all print the description of
                ' the contact's ContactType.
                Case LinqLayer.MergeField.MergeFieldName.ProgramStatus, LinqLayer.MergeField.MergeFieldName.ClientCategory, LinqLayer.MergeField.MergeFieldName.ClientCategoryDescription
                    Using ContactTypeManager As New LinqLayer.ContactTypeManager
                        For Each ContactType As LinqLayer.ContactType In ContactTypeManager
                            If ContactType.ContactTypeID = Person.ContactTypeID Then
                                myField = myField.Replace(field.Key, ContactType.Description)
                                Exit For
                            End If
                        Next
                    End Using

                Case LinqLayer.MergeField.MergeFieldName.ClientCompanyName
                    myField = myField.Replace(field.Key, Person.CompanyName)

                Case LinqLayer.MergeField.MergeFieldName.ClientFirstName
                    myField = myField.Replace(field.Key, Person.FirstName)

                Case LinqLayer.MergeField.MergeFieldName.ClientLastName
                    myField = myField.Replace(field.Key, Person.LastName)

                Case LinqLayer.MergeField.MergeFieldName.ClientTitle
                    myField = myField.Replace(field.Key, Person.Title)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberOffice
                    myField = myField.Replace(field.Key, Person.WorkPhone)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberFax
                    myField = myField.Replace(field.Key, Person.FaxPhone)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberOfficeExt
                    myField = myField.Replace(field.Key, Person.WorkExtension)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberHome
                    myField = myField.Replace(field.Key, Person.HomePhone)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberCellular
                    myField = myField.Replace(field.Key, Person.MobilePhone)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberExtra1
                    myField = myField.Replace(field.Key, Person.ExtraPhone1)

                Case LinqLayer.MergeField.MergeFieldName.PhoneNumberExtra1Descr
                    myField = myField.Replace(field.Key, Person.ExtraPhone1Desc)

                Case LinqLayer.MergeField.MergeFieldName.ClientFee
                    ' The custom format puts a literal $ before a grouped amount with two
                    ' decimals, so 1234.5 becomes "$1,234.50".
                    myField = myField.Replace(field.Key, Person.TaxPrepFee.ToString("$#,##0.00"))

                Case LinqLayer.MergeField.MergeFieldName.DateofInitialInterview
                    myField = myField.Replace(field.Key, Person.DOI.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.DateofBirth
                    myField = myField.Replace(field.Key, Person.DOB.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.ClientReferral
                    ' As with AssignedTeamMember, only the first name returned replaces the key.
                    Using CompanyManager As New LinqLayer.ContactNameManager(True, Person.ReferredBy, False)
                        For Each m_Contact As LinqLayer.ContactName In CompanyManager
                            myField = myField.Replace(field.Key, m_Contact.Name)
                        Next
                    End Using

                Case LinqLayer.MergeField.MergeFieldName.ClientSince
                    myField = myField.Replace(field.Key, Person.ClientSince.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Nationality
                    myField = myField.Replace(field.Key, Person.Country)

                Case LinqLayer.MergeField.MergeFieldName.InternationalPhoneNumber
                    myField = myField.Replace(field.Key, Person.IntPhone)

                Case LinqLayer.MergeField.MergeFieldName.StateBoardAccountingNo
                    myField = myField.Replace(field.Key, Person.StateBoardNumber)

                Case LinqLayer.MergeField.MergeFieldName.EDDNumber
                    myField = myField.Replace(field.Key, Person.EDDNumber)

                Case LinqLayer.MergeField.MergeFieldName.ClientSalutation
                    myField = myField.Replace(field.Key, Person.Salutation)

            End Select
        Next

        Return myField
    End Function

    ''' <summary>
    ''' Project values come from project, while the name, address, salutation, account, e-mail, FEIN
    ''' and fee come from Person.
    ''' </summary>
    Private Function ReplaceMergeField(ByVal text As String, ByVal Person As LinqLayer.Contact, ByVal project As LinqLayer.Project) As String

        Dim myField As String = text
        For Each field As LinqLayer.MergeField In FieldList
            Select Case field.FieldID
                Case LinqLayer.MergeField.MergeFieldName.Project_Name
                    myField = myField.Replace(field.Key, project.Description)

                Case LinqLayer.MergeField.MergeFieldName.Project_Manager
                    myField = myField.Replace(field.Key, project.ProjectManagerString)

                Case LinqLayer.MergeField.MergeFieldName.Project_Location
                    ' Finds the first assignment whose StatusID equals the project's
                    ' CurrentStatusID, then the location with that assignment's LocationID; if
                    ' either is missing, the key stays.
                    Using projectAssignMentManager As New LinqLayer.ProjectAssignmentManager(project.ProjectID)
                        For Each projectAssignMent As LinqLayer.ProjectAssignment In projectAssignMentManager
                            If projectAssignMent.StatusID = project.CurrentStatusID Then
                                Using LocationManager As New LinqLayer.LocationManager
                                    For Each Location As LinqLayer.Location In LocationManager
                                        If Location.LocationID = projectAssignMent.LocationID Then
                                            myField = myField.Replace(field.Key, Location.Description)
                                            Exit For
                                        End If
                                    Next
                                End Using
                                Exit For
                            End If
                        Next
                    End Using

                Case LinqLayer.MergeField.MergeFieldName.Project_Status
                    myField = myField.Replace(field.Key, project.StatusDescription)
                Case LinqLayer.MergeField.MergeFieldName.Project_AssignedMember

                    ' Same match on CurrentStatusID, then the first employee for that assignment's
                    ' EmployeeID.
                    Using projectAssignMentManager As New LinqLayer.ProjectAssignmentManager(project.ProjectID)
                        For Each projectAssignMent As LinqLayer.ProjectAssignment In projectAssignMentManager
                            If projectAssignMent.StatusID = project.CurrentStatusID Then
                                Using EmployeeManager As New LinqLayer.EmployeeManager(projectAssignMent.EmployeeID)
                                    For Each Employee As LinqLayer.Employee In EmployeeManager
                                        myField = myField.Replace(field.Key, Employee.FullName)
                                        Exit For
                                    Next
                                End Using
                                Exit For
                            End If
                        Next
                    End Using

                Case LinqLayer.MergeField.MergeFieldName.Project_CompanyName
                    myField = myField.Replace(field.Key, Person.CompanyName)

                Case LinqLayer.MergeField.MergeFieldName.Project_Address1
                    myField = myField.Replace(field.Key, Person.AddressLine1)

                Case LinqLayer.MergeField.MergeFieldName.Project_Address2
                    myField = myField.Replace(field.Key, Person.AddressLine2)

                Case LinqLayer.MergeField.MergeFieldName.Project_City
                    myField = myField.Replace(field.Key, Person.City)

                Case LinqLayer.MergeField.MergeFieldName.Project_ZipCode
                    myField = myField.Replace(field.Key, Person.ZipCode)

                Case LinqLayer.MergeField.MergeFieldName.Project_Salutation
                    myField = myField.Replace(field.Key, Person.Salutation)

                Case LinqLayer.MergeField.MergeFieldName.Project_CLientName
                    ' Trim drops the joining space when one name is blank, so an empty FirstName
                    ' and LastName "Lee" give "Lee".
                    myField = myField.Replace(field.Key, Trim(Person.FirstName & " " & Person.LastName))

                Case LinqLayer.MergeField.MergeFieldName.Project_State
                    myField = myField.Replace(field.Key, Person.StateName)

                Case LinqLayer.MergeField.MergeFieldName.Project_AccountNumber
                    myField = myField.Replace(field.Key, Person.AccountNumber)

                Case LinqLayer.MergeField.MergeFieldName.Project_EmailAddress
                    ' As with the contact website field, the value after the first # is used,
                    ' lowercased, with any "mailto:" text removed. Without a #, the key stays.
                    If Person.EmailAddress.Split("#"c).Count > 1 Then myField = _
                    myField.Replace(field.Key, Person.EmailAddress.Split("#"c)(1).ToLower.Replace("mailto:", ""))

                Case LinqLayer.MergeField.MergeFieldName.Project_ClientFEIN
                    myField = myField.Replace(field.Key, Person.FEIN)

                Case LinqLayer.MergeField.MergeFieldName.Project_FeeOriginal
                    myField = myField.Replace(field.Key, Person.TaxPrepFee.ToString("$#,##0.00"))


                Case LinqLayer.MergeField.MergeFieldName.Project_Year
                    ' project.Year is converted to text implicitly for Replace.
                    myField = myField.Replace(field.Key, project.Year)


                Case LinqLayer.MergeField.MergeFieldName.Project_DueDate
                    myField = myField.Replace(field.Key, project.DueDate.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Project_1stExtTaxFiling
                    myField = myField.Replace(field.Key, project.FirstExtentionDueDate.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Project_2ndExtTaxFiling
                    myField = myField.Replace(field.Key, project.SecondExtentionDueDate.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Project_1stEstiTaxFiling
                    myField = myField.Replace(field.Key, project.Estimate1stQuarterDueDate.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Project_2ndEstiTaxFiling
                    myField = myField.Replace(field.Key, project.Estimate2ndQuarterDueDueDate.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Project_3rdEstiTaxFiling
                    myField = myField.Replace(field.Key, project.Estimate3rdQuarterDueDate.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Project_4thEstiTaxFiling
                    myField = myField.Replace(field.Key, project.Estimate4thQuarterDueDate.ToShortDateString)

                Case LinqLayer.MergeField.MergeFieldName.Project_ClientFirstName
                    ' This field prints PrintAs, not FirstName.
                    myField = myField.Replace(field.Key, Person.PrintAs)

                Case LinqLayer.MergeField.MergeFieldName.Project_DueDateMinus1Month
                    ' AddMonths clamps the day to the target month's end, so a 31 March due date
                    ' minus one month lands on the last day of February and prints "February". A
                    ' January due date gives December of the year before in the MonthYear forms.
                    myField = myField.Replace(field.Key, project.DueDate.AddMonths(-1).ToString("MMMM"))

                Case LinqLayer.MergeField.MergeFieldName.Project_DueDateMonth
                    myField = myField.Replace(field.Key, project.DueDate.ToString("MMMM"))

                Case LinqLayer.MergeField.MergeFieldName.Project_DueDatePlus1Month
                    myField = myField.Replace(field.Key, project.DueDate.AddMonths(1).ToString("MMMM"))

                Case LinqLayer.MergeField.MergeFieldName.Project_DueDateMinus1MonthYear
                    myField = myField.Replace(field.Key, project.DueDate.AddMonths(-1).ToString("MMMM, yyyy"))

                Case LinqLayer.MergeField.MergeFieldName.Project_DueDateMonthYear
                    myField = myField.Replace(field.Key, project.DueDate.ToString("MMMM, yyyy"))

                Case LinqLayer.MergeField.MergeFieldName.Project_DueDatePlus1MonthYear
                    myField = myField.Replace(field.Key, project.DueDate.AddMonths(1).ToString("MMMM, yyyy"))

            End Select
        Next
        Return myField
    End Function

    ''' <summary>
    ''' Writes the image to Letterhead.png in the current directory, deleting any existing file
    ''' first. Errors are shown in a message box and not rethrown, so callers carry on.
    ''' </summary>
    Private Sub SaveImage(ByVal image As Bitmap)
        Try
            Dim MyFile As New System.IO.FileInfo(String.Format("{0}\Letterhead.png", My.Computer.FileSystem.CurrentDirectory))
            If MyFile.Exists = True Then MyFile.Delete()
            image.Save(MyFile.FullName)
        Catch ex As Exception
            MsgBox("Unable to save Image :" & vbCrLf & ex.Message, MsgBoxStyle.Critical, Nothing)
        End Try
    End Sub

End Class
