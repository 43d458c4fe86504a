''' <summary>
''' The form letters of one type (tblFormLetters), sharing one data context, and the merge fields
''' that letters of each type can hold.
''' </summary>
Public Class FormLetterManager
    Inherits List(Of FormLetter)
    Implements IDisposable

    ''' <summary>
    ''' One context per manager, made at construction: every letter's row is loaded from it and Save
    ''' and Delete submit through it, so a letter must be saved or deleted by the manager that holds
    ''' it.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString)
    ''' <summary>
    ''' Fixed at construction; AddNew stamps it on each new letter so new letters match the loaded
    ''' ones.
    ''' </summary>
    Private _Type As FormLetter.Form_Letter_Type

    Public Sub New(ByVal LetterType As FormLetter.Form_Letter_Type)
        _Type = LetterType
        ' Only rows whose stored type equals the enum's integer value are loaded, sorted by title;
        ' the filter and sort are part of the query sent to the database.
        For Each row In db.tblFormLetters.Where(Function(x) x.fldFormLetterType = CInt(LetterType)).OrderBy(Function(x) x.fldFormLetterTitle)
            ' Each letter is given a reference back to this manager along with its row.
            Me.Add(New FormLetter(Me, row))
        Next
    End Sub

    ''' <summary>A new letter of this manager's type, in the list; Save stores it.</summary>
    Public Function AddNew() As FormLetter
        ' The letter joins the list at once but reaches the table only through Save, so the list
        ' can hold letters the table lacks.
        Dim letter As New FormLetter(Me)
        letter.FormLetterType = _Type
        Me.Add(letter)
        Return letter
    End Function

    ''' <summary>Inserts a new letter or writes a changed one.</summary>
    Public Sub Save(ByVal Letter As FormLetter)
        ' A Nothing letter is ignored rather than raising an error.
        If Letter Is Nothing Then Exit Sub
        ' A FormLetterID of 0 marks a letter not yet stored, and its row is queued for insert
        ' whatever HasChanged says.
        If Letter.FormLetterID = 0 Then
            db.tblFormLetters.InsertOnSubmit(Letter.FormLetterTable)
        ElseIf Not Letter.HasChanged Then
            ' A stored letter with no changes skips the database round trip.
            Exit Sub
        End If
        ' SubmitChanges writes every pending change held by the shared context, not only this
        ' letter's, but only this letter's HasChanged is reset below.
        db.SubmitChanges()
        ' Reached only when SubmitChanges did not throw, so a failed save leaves the letter marked
        ' as changed.
        Letter.HasChanged = False
    End Sub

    Public Sub Delete(ByVal Letter As FormLetter)
        If Letter Is Nothing Then Exit Sub
        ' Only a stored letter needs a database delete; an unsaved letter from AddNew is just
        ' dropped from the list.
        If Letter.FormLetterID <> 0 Then
            db.tblFormLetters.DeleteOnSubmit(Letter.FormLetterTable)
            db.SubmitChanges()
        End If
        ' The list removal comes after the submit, so a submit that throws leaves the letter in
        ' the list.
        Me.Remove(Letter)
    End Sub

    ' Letter type, field ID (the number FormLetterTemplate merges by) and description.
    Private Shared ReadOnly Fields(,) As String = {
            {"1", "1", "Appointment Date"},
            {"1", "2", "Appointment Start Time"},
            {"1", "3", "Appointment Duration"},
            {"1", "4", "Appointment Notes"},
            {"1", "5", "Contact Name"},
            {"1", "6", "Current Year"},
            {"1", "7", "Current Date"},
            {"1", "8", "Current Staff"},
            {"1", "9", "Date and Time of Appt to Client"},
            {"1", "89", "Appointment Type"},
            {"1", "90", "Custom 1"},
            {"1", "91", "Custom 2"},
            {"1", "92", "Custom 3"},
            {"1", "93", "Custom 4"},
            {"1", "94", "Custom 5"},
            {"1", "95", "Print As"},
            {"2", "10", "Cell Phone"},
            {"2", "12", "Cell Phone Description"},
            {"2", "13", "Pager"},
            {"2", "14", "Customer Service Phone"},
            {"2", "15", "Technical Support Phone"},
            {"2", "16", "Social Security Number"},
            {"2", "17", "Federal Employer ID Number"},
            {"2", "18", "Customer Number"},
            {"2", "19", "Account Number"},
            {"2", "20", "Address Line 1"},
            {"2", "21", "Address Line 2"},
            {"2", "22", "City"},
            {"2", "23", "State"},
            {"2", "24", "Zip Code"},
            {"2", "25", "Email"},
            {"2", "26", "Web Address"},
            {"2", "27", "Staff"},
            {"2", "28", "Fiscal Year End"},
            {"2", "29", "Entity Type"},
            {"2", "30", "Profession Category"},
            {"2", "31", "Profession Type"},
            {"2", "33", "Contact Type"},
            {"2", "34", "Company Name"},
            {"2", "35", "First Name"},
            {"2", "36", "Last Name"},
            {"2", "37", "Title"},
            {"2", "38", "Work Phone"},
            {"2", "39", "Fax Phone"},
            {"2", "40", "Work Extension"},
            {"2", "41", "Home Phone"},
            {"2", "42", "Mobile Phone"},
            {"2", "43", "Extra Phone"},
            {"2", "44", "Extra Description"},
            {"2", "47", "Tax Prep Fee"},
            {"2", "48", "Date of Initial Interview"},
            {"2", "49", "Date of Birth"},
            {"2", "50", "Referred By"},
            {"2", "51", "Client Since"},
            {"2", "52", "Country"},
            {"2", "53", "International Phone"},
            {"2", "54", "State Board Number"},
            {"2", "55", "EDD Number"},
            {"2", "56", "Full Name"},
            {"2", "82", "Print As"},
            {"3", "57", "Project"},
            {"3", "58", "Project Assigned To"},
            {"3", "59", "Project Location"},
            {"3", "60", "Project Status"},
            {"3", "61", "Project Status Assigned To"},
            {"3", "62", "Project Client"},
            {"3", "63", "Client Address 1"},
            {"3", "64", "Client Address 2"},
            {"3", "65", "Client City"},
            {"3", "66", "Client Zip"},
            {"3", "67", "Client Salutation"},
            {"3", "68", "Client First Last"},
            {"3", "69", "Client State"},
            {"3", "70", "Account Manager"},
            {"3", "71", "Client Email"},
            {"3", "72", "Client Federal Tax ID"},
            {"3", "73", "Project Fee"},
            {"3", "74", "Project Year"},
            {"3", "75", "Project Due Date"},
            {"3", "76", "1st Extension Due Date"},
            {"3", "77", "2nd Extension Due Date"},
            {"3", "78", "Quarter 1 Estimate Due Date"},
            {"3", "79", "Quarter 2 Estimate Due Date"},
            {"3", "80", "Quarter 3 Estimate Due Date"},
            {"3", "81", "Quarter 4 Estimate Due Date"},
            {"3", "83", "Project Due Date Prior Month"},
            {"3", "84", "Project Due Date Month"},
            {"3", "85", "Project Due Date Next Month"},
            {"3", "86", "Project Due Date Prior Month Year"},
            {"3", "87", "Project Due Date Month Year"},
            {"3", "88", "Project Due Date Next Month Year"},
            {"3", "96", "Print As"}
        }

    ''' <summary>
    ''' The merge fields of a letter type; each key is its description without spaces, as
    ''' &lt;&lt;Name&gt;&gt; in a letter's text.
    ''' </summary>
    Public Function GetFormLetterFields(ByVal LetterType As FormLetter.Form_Letter_Type) As List(Of MergeField)
        ' Built from the shared Fields table on each call, apart from this manager's own type and
        ' context, so any type can be asked for.
        Dim list As New List(Of MergeField)
        For i As Integer = 0 To Fields.GetUpperBound(0)
            ' Column 0 holds the type; a type with no rows gives an empty list.
            If CInt(Fields(i, 0)) = CInt(LetterType) Then
                ' Passes the description, the description without spaces, the type and the field
                ' ID: {"1","6","Current Year"} gives CurrentYear, 1 and 6. Keys are unique only
                ' within a type: PrintAs is ID 95 for type 1, 82 for type 2 and 96 for type 3.
                list.Add(New MergeField(Fields(i, 2), Fields(i, 2).Replace(" ", ""), CInt(Fields(i, 0)), CInt(Fields(i, 1))))
            End If
        Next
        ' Fields come back in table order, not by ID; type 2 lists ID 82 after 56.
        Return list
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The list is emptied before the context is disposed, so no letter stays reachable here
        ' once its context is gone.
        Me.Clear()
        db.Dispose()
    End Sub
End Class
