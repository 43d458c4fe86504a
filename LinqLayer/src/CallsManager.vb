''' <summary>
''' Loads tblCall rows through its own OfficeToolsDataContext, wraps each row in a Calls object and
''' holds those objects as a list. The constructors choose which rows to load. Save inserts new
''' items, submits changes and then creates or completes the matching activity-list event through
''' Utility. Delete and RemoveCompleted shrink the list. Loaded rows are tracked by db, so items
''' must be saved through the manager that loaded them, before it is disposed.
''' </summary>
Public Class CallsManager
    Inherits List(Of Calls)
    Implements IDisposable
    ''' <summary>
    ''' This context is built before any constructor body runs, so every query and save in the class
    ''' shares it.
    ''' </summary>
    Private db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    Public Sub New()
        For Each item As tblCall In (From x In db.tblCalls _
                          Select x)
            Dim c As New Calls(item)
            Me.Add(c)
        Next
    End Sub

    Public Sub New(ByVal ContactID As Integer)
        For Each item As tblCall In (From x In db.tblCalls _
                          Where x.fldContactID = ContactID) _
                          .OrderByDescending(Function(x) x.fldCallID)
            Dim c As New Calls(item)
            Me.Add(c)
        Next
    End Sub
    ''' <summary>
    ''' Passing True returns every call for the contact, finished or not; only False narrows the
    ''' result to unfinished calls. Both branches order by CallID, highest first.
    ''' </summary>
    Public Sub New(ByVal ContactID As Integer, ByVal Completed As Boolean)
        If Completed = True Then
            For Each item As tblCall In (From x In db.tblCalls _
                        Where x.fldContactID = ContactID) _
                        .OrderByDescending(Function(x) x.fldCallID)
                Dim c As New Calls(item)
                Me.Add(c)
            Next

        Else
            For Each item As tblCall In (From x In db.tblCalls _
                        Where x.fldContactID = ContactID _
                        And x.fldCompleted = Completed) _
                        .OrderByDescending(Function(x) x.fldCallID)
                Dim c As New Calls(item)
                Me.Add(c)
            Next
        End If
    End Sub
    Public Function AddNew() As Calls
        Dim tItem As New Calls()
        Me.Add(tItem)
        Return tItem
    End Function

    Public Sub Save()
        For Each item As Calls In Me
            If (item.CallID = 0) Then
                db.tblCalls.InsertOnSubmit(item.CallsTable)
            End If
            ' SubmitChanges runs once per item, so a failure partway through leaves the earlier
            ' items already written. The activity-list step runs only after that item is stored.
            db.SubmitChanges()
            ' For example, an open, changed call with Popup set gets a new event, and an open call
            ' that has not changed gets nothing. A completed call always goes to
            ' CompleteActivityListEvent, even when CallHasChanged is False.
            If (item.Popup Or item.ReminderDateTime <> Utility.NullDate) And item.CallHasChanged _
                And item.Completed = False Then
                Utility.CreateActivityListEvent(item)
            ElseIf item.Completed Then
                Utility.CompleteActivityListEvent(item)
            End If
            If item.CallHasChanged Then
                item.CallHasChanged = False
            End If
        Next
    End Sub
    Public Sub Save(ByVal c As Calls)
        If (c.CallID = 0) Then
            db.tblCalls.InsertOnSubmit(c.CallsTable)
        End If
        db.SubmitChanges()

        If (c.Popup Or c.ReminderDateTime <> Utility.NullDate) And c.CallHasChanged _
            And c.Completed = False Then
            Utility.CreateActivityListEvent(c)
        ElseIf c.Completed Then
            Utility.CompleteActivityListEvent(c)
        End If

        If c.CallHasChanged Then
            c.CallHasChanged = False
        End If
    End Sub
    Public Sub Delete(ByVal c As Calls)
        ' A call whose CallID is 0 was never inserted, so it is only dropped from the list.
        If (c.CallID) <> 0 Then
            db.tblCalls.DeleteOnSubmit(c.CallsTable)
            db.SubmitChanges()
        End If

        Me.Remove(c)
    End Sub
    Public Sub RemoveCompleted()
        ' Removes items from memory only, and their rows stay in the database.
        Me.RemoveAll(Function(itm) itm.Completed = True)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Disposes every item before the context, and disposedValue makes any later call do
        ' nothing.
        If Not Me.disposedValue Then
            For Each item As Calls In Me
                item.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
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
