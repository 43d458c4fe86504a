' Keeps an in-memory list of project status assignments in step with the status and relation
' tables, through one data context that every method shares. A constructor fills the list from a
' join of relations, statuses and status descriptions. Save inserts unsaved statuses and links
' them to their project. Delete removes the database rows and the list entry. Dispose frees the
' items and the context, so the manager is unusable afterwards.
Imports System.Collections.Generic

Public Class ProjectAssignmentManager
    Inherits List(Of ProjectAssignment)
    Implements IDisposable

    ''' <summary>
    ''' Every query and SubmitChanges call goes through this context, so a submit also writes any
    ''' other changes it is tracking.
    ''' </summary>
    Private db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)

    Public Sub New(ByVal ProjectID As Integer)
        ' The inner joins yield one item per relation row whose status has a matching description;
        ' statuses without one are left out.
        Dim obj = From StatusRelation In db.tblProjectStatusRelations _
                Join Status In db.tblProjectStatus On StatusRelation.fldProjectStatusID Equals Status.fldStatusID _
                Join StatusDesc In db.valTblProjectStatuses On Status.fldStatusDescriptionID Equals StatusDesc.fldProjectStatusDescID _
                Where StatusRelation.fldProjectID = ProjectID

        For Each Assignment In obj
            Me.Add(New ProjectAssignment(Assignment.Status))
        Next
    End Sub

    Public Sub New()

        ' With no project filter, a status linked to several projects is added once for each
        ' relation.
        Dim obj = From StatusRelation In db.tblProjectStatusRelations _
                Join Status In db.tblProjectStatus On StatusRelation.fldProjectStatusID Equals Status.fldStatusID _
                Join StatusDesc In db.valTblProjectStatuses On Status.fldStatusDescriptionID Equals StatusDesc.fldProjectStatusDescID
        For Each Assignment In obj
            Me.Add(New ProjectAssignment(Assignment.Status))
        Next
    End Sub

    ''' <summary>
    ''' The new item has no StatusID yet, so a later Save treats it as an insert.
    ''' </summary>
    Public Function AddNew() As ProjectAssignment
        Dim temp As New ProjectAssignment
        Me.Add(temp)
        Return temp
    End Function


    Public Sub Save(ByVal Assign As ProjectAssignment)
        ' Only items with StatusID 0 count as new; an existing item only reaches the final
        ' SubmitChanges.
        If Assign.StatusID = 0 Then
            db.tblProjectStatus.InsertOnSubmit(Assign.AssignmentTable)
            ' The status is stored first, so the relation below gets its new StatusID.
            db.SubmitChanges()
            ' A ProjectID of 0 stores the status with no link, and the existence check stops
            ' duplicate relation rows.
            If Assign.ProjectID <> 0 AndAlso Not RelationExists(Assign.ProjectID, Assign.StatusID) Then
                Dim AssignRele As New tblProjectStatusRelation
                AssignRele.fldProjectID = Assign.ProjectID
                AssignRele.fldProjectStatusID = Assign.StatusID
                db.tblProjectStatusRelations.InsertOnSubmit(AssignRele)
            End If
        End If
        ' Writes the pending relation row, and any other tracked edits, in a second submit.
        db.SubmitChanges()


    End Sub

    Public Sub Save()
        For Each Assign In Me

            If Assign.StatusID = 0 Then
                db.tblProjectStatus.InsertOnSubmit(Assign.AssignmentTable)
                ' Each item is submitted on its own, so a failure partway leaves the earlier items
                ' saved.
                db.SubmitChanges()
                If Assign.ProjectID <> 0 AndAlso Not RelationExists(Assign.ProjectID, Assign.StatusID) Then
                    Dim AssignRele As New tblProjectStatusRelation
                    AssignRele.fldProjectID = Assign.ProjectID
                    AssignRele.fldProjectStatusID = Assign.StatusID
                    db.tblProjectStatusRelations.InsertOnSubmit(AssignRele)
                End If
            End If
            db.SubmitChanges()
        Next
    End Sub

    Public Sub Delete(ByVal Assign As ProjectAssignment)
        ' An item that was never saved is only taken out of the list.
        If Assign.StatusID <> 0 Then

            db.tblProjectStatus.DeleteOnSubmit(Assign.AssignmentTable)
            If Assign.ProjectID <> 0 AndAlso RelationExists(Assign.ProjectID, Assign.StatusID) Then
                Dim AssignRele As tblProjectStatusRelation = GetRelation(Assign.ProjectID, Assign.StatusID)
                db.tblProjectStatusRelations.DeleteOnSubmit(AssignRele)
            End If
            ' The status and its relation are deleted in one submit.
            db.SubmitChanges()
        End If
        Me.Remove(Assign)
    End Sub

    Private Function RelationExists(ByVal ProjectID As Integer, ByVal StatusID As Integer) As Boolean
        Dim qResult = From x In db.tblProjectStatusRelations _
                        Where x.fldProjectID = ProjectID And x.fldProjectStatusID = StatusID
        ' Count runs as a query against the relations table; it does not load the rows.
        If qResult.Count > 0 Then
            Return True
        Else : Return False
        End If
    End Function

    Private Function GetRelation(ByVal ProjectID As Integer, ByVal StatusID As Integer) As tblProjectStatusRelation
        Dim qResult = From x In db.tblProjectStatusRelations _
                        Where x.fldProjectID = ProjectID And x.fldProjectStatusID = StatusID
        ' Returns the first matching relation, or Nothing when there is none.
        For Each itm In qResult
            Return itm
        Next
        Return Nothing
    End Function


#Region " IDisposable Support "
    ' To detect redundant calls
    Private disposedValue As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' remove all event handlers from child objects
            For Each child As ProjectAssignment In Me
                child.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
        ' The flag is set after cleanup, so any later call does nothing.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
