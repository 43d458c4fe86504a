Imports LinqLayer.Utility

Public Class ToDoManager
    Inherits List(Of ToDo)
    Implements IDisposable

    ''' <summary>
    ''' Rows loaded through this context are tracked by it, so SubmitChanges also writes edits made
    ''' to loaded items.
    ''' </summary>
    Private db As OfficeToolsDataContext

#Region "Constructors"

    Public Sub New(ByVal ContactID As Integer)
        MyBase.New()
        db = New OfficeToolsDataContext(GetSQLConnectionString)


        Dim todolist = From x As tblToDo In db.tblToDos _
                                Where x.fldToDoContactID = ContactID

        For Each todo In todolist
            Add(New ToDo(todo))
        Next

    End Sub

    ''' <summary>
    ''' When Completed is True, every to-do for the contact loads; otherwise only those whose
    ''' fldToDoCompleted is False.
    ''' </summary>
    Public Sub New(ByVal ContactID As Integer, ByVal Completed As Boolean)
        MyBase.New()
        db = New OfficeToolsDataContext(GetSQLConnectionString)

        If Completed Then

            Dim todolist = From x As tblToDo In db.tblToDos _
                           Where x.fldToDoContactID = ContactID

            For Each todo In todolist
                Add(New ToDo(todo))
            Next

        Else

            Dim todolist = From x As tblToDo In db.tblToDos _
                           Where x.fldToDoContactID = ContactID _
                            And x.fldToDoCompleted = False

            For Each todo In todolist
                Add(New ToDo(todo))
            Next

        End If

    End Sub

#End Region

    Public Function AddNew() As ToDo

        Dim td As New ToDo
        Add(td)
        Return td

    End Function

    Public Sub Save()

        For Each td In Me
            ' new record
            If td.ToDoID = 0 Then
                db.tblToDos.InsertOnSubmit(td.ToDoTable)
            End If

            ' Changes are submitted once per item, so items saved before a failing one stay
            ' committed.
            db.SubmitChanges()

            ' For example, Popup True, HasChanged False and Completed False makes neither call,
            ' while any completed item is completed again even if unchanged.
            If (td.Popup Or td.ReminderOn) And td.HasChanged And Not td.Completed Then
                CreateActivityListEvent(td)
            ElseIf td.Completed Then
                CompleteActivityListEvent(td)
            End If

            If td.HasChanged Then
                ' Clearing the flag stops the next Save from creating the event again.
                td.HasChanged = False
            End If

        Next

    End Sub

    Public Sub Save(ByVal td As ToDo)

        ' new record
        If td.ToDoID = 0 Then
            db.tblToDos.InsertOnSubmit(td.ToDoTable)
        End If

        db.SubmitChanges()

        If (td.Popup Or td.ReminderOn) And td.HasChanged And Not td.Completed Then
            CreateActivityListEvent(td)
        ElseIf td.Completed Then
            CompleteActivityListEvent(td)
        End If

        If td.HasChanged Then
            td.HasChanged = False
        End If

    End Sub

    Public Sub Delete(ByVal td As ToDo)

        Remove(td)

        ' Unsaved items are only removed from the list.
        If Not td.ToDoID = 0 Then
            db.tblToDos.DeleteOnSubmit(td.ToDoTable)
            db.SubmitChanges()
        End If

    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the items, empties the list and disposes the context once, and disposedValue
        ' skips repeated calls.
        If Not Me.disposedValue Then
            For Each td In Me
                td.Dispose()
            Next
            Clear()
            db.Dispose()
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region


End Class
