''' <summary>
''' Loads the notes of one project into a list of ProjectNotes wrappers, using a data context that
''' the manager owns for its whole lifetime. It can also copy those notes to another project ID by
''' inserting new rows. The parameterless constructor leaves the list empty. Dispose disposes each
''' held note, clears the list and then disposes the context, so neither the notes nor Copy should
''' be used afterwards.
''' </summary>
Public Class ProjectNotesManager
    Inherits List(Of ProjectNotes)
    Implements IDisposable
    Dim db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    Private disposedValue As Boolean = False        ' To detect redundant calls
    Sub New()
        ' open a provider specific connection
    End Sub

    Sub New(ByVal ProjectID As Integer)
        ' open con
        Dim query = From n In db.tblProjectNotes Where n.fldProjectNoteProjectID = ProjectID
        Dim pn As ProjectNotes
        For Each tpn As tblProjectNote In query
            pn = New ProjectNotes(tpn)
            Me.Add(pn)
        Next
    End Sub
    Sub Copy(ByVal OldProjectID As Integer, ByVal NewProjectID As Integer)
        For Each n As ProjectNotes In Me
            ' Copy only duplicates notes already in this list. After loading project 5, Copy(5, 9)
            ' inserts a project-9 copy of each note, while Copy(7, 9) inserts nothing.
            If n.ProjectID = OldProjectID Then
                Dim tpn As New ProjectNotes
                tpn.ProjectID = NewProjectID
                tpn.Text = n.Text
                tpn.Print = n.Print
                tpn.NoteDate = n.NoteDate
                tpn.NoteTime = n.NoteTime
                tpn.EmployeeID = n.EmployeeID
                tpn.Estimate = n.Estimate
                db.tblProjectNotes.InsertOnSubmit(tpn.ProjectNotesTable)
                ' Each copy is submitted separately, so if a later insert fails, the earlier
                ' copies stay saved.
                db.SubmitChanges()
            End If
        Next
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each n As ProjectNotes In Me
                n.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
        Me.disposedValue = True
    End Sub
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub



End Class
