' Keeps a list of every business relationship type, together with a data context that the manager
' owns and uses for deletes and inserts. The constructor selects all IDs and builds one
' RelationshipType per ID, and each of these reads its own row through its own context. Loading n
' types therefore runs n+1 queries. Save hands each item to its own Save, which writes through a
' fresh context rather than this one. Dispose releases the context, after which Delete and AddNew
' cannot be used.
Imports System
Public Class RelationshipTypeManager
    Inherits List(Of RelationshipType)
    Implements IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls
    Private db As OfficeToolsDataContext

    Public Sub New()
        db = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
        Dim query = From x In db.valTblBusinessRelationships
                    Select x.fldBusinessRelationID
        Dim rt As RelationshipType
        For Each i As Integer In query
            rt = New RelationshipType(i)
            Add(rt)

        Next
    End Sub

    Sub Save()
        For Each r As RelationshipType In Me
            Save(r)
        Next
    End Sub
    Sub Save(ByVal r As RelationshipType)
        r.Save()
    End Sub
    Public Sub Delete(ByVal r As RelationshipType)
        Dim query = From x In db.valTblBusinessRelationships
                Where x.fldBusinessRelationID = r.RelationID

        For Each i As valTblBusinessRelationship In query
            db.valTblBusinessRelationships.DeleteOnSubmit(i)
            db.SubmitChanges()
        Next
        ' The item leaves the list only after its rows are deleted, so if SubmitChanges throws, it
        ' stays listed.
        Remove(r)
    End Sub
    Public Function AddNew() As RelationshipType
        Dim br As New valTblBusinessRelationship
        ' Placeholder values for a new row. The sort order is left unset, so the new item reads it
        ' back as 1000.
        br.fldBusinessRelationDesc = "(Enter Name)"
        br.fldCurrent = True
        br.fldNotes = "Notes"
        db.valTblBusinessRelationships.InsertOnSubmit(br)
        db.SubmitChanges()
        ' SubmitChanges has filled in the new row's generated ID. The item is then reloaded by
        ' that ID through its own context.
        Dim r As New RelationshipType(br.fldBusinessRelationID)

        Me.Add(r)
        Return r
    End Function

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If db IsNot Nothing Then
                    db.Dispose()
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
