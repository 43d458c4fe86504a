''' <summary>
''' Loads scheduling rows from the database through one LINQ to SQL data context, wraps each row in
''' a Schedule, and exposes them as a list. Each constructor picks a different filter: all rows, by
''' employee, by contact, or by employee and date range. Save and Delete write back through the same
''' context that loaded the rows, so that context must stay alive until Dispose. After saving, Save
''' also creates or completes activity list events, depending on each Schedule's reminder and
''' completion flags.
''' </summary>
Public Class ScheduleManager : Inherits List(Of Schedule) : Implements IDisposable
    Private db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)

    Public Sub New()
        For Each row As tblSchedule In (From x In db.tblSchedules Select x)
            Me.Add(New Schedule(row))
        Next
    End Sub
    Public Sub New(ByVal EmployeeID As Integer)
        For Each row As tblSchedule In (From x In db.tblSchedules Where x.fldScheduleEmployeeID = EmployeeID)
            Me.Add(New Schedule(row))
        Next
    End Sub
    ''' <summary>
    ''' Completed = True returns every row for the contact, finished or not, while False keeps only
    ''' rows whose fldScheduleCompleted is False.
    ''' </summary>
    Public Sub New(ByVal ContactID As Integer, ByVal Completed As Boolean)
        If Completed Then
            For Each row As tblSchedule In (From x In db.tblSchedules Where x.fldScheduleContactID = ContactID)
                Me.Add(New Schedule(row))
            Next
        Else
            For Each row As tblSchedule In (From x In db.tblSchedules Where (x.fldScheduleContactID = ContactID) AndAlso (x.fldScheduleCompleted = False))
                Me.Add(New Schedule(row))
            Next
        End If
    End Sub
    Public Sub New(ByVal EmployeeID As Integer, ByVal ContactID As Integer)
        For Each row As tblSchedule In (From x In db.tblSchedules Where (x.fldScheduleEmployeeID = EmployeeID) AndAlso (x.fldScheduleContactID = ContactID))
            Me.Add(New Schedule(row))
        Next
    End Sub
    Public Sub New(ByVal EmployeeID As Integer, ByVal StartDate As Date, ByVal EndDate As Date)
        ' Both date bounds are inclusive, so a row dated exactly EndDate is returned.
        For Each row As tblSchedule In (From x In db.tblSchedules Where (x.fldScheduleEmployeeID = EmployeeID) AndAlso (x.fldScheduleDate >= StartDate) AndAlso (x.fldScheduleDate <= EndDate))
            Me.Add(New Schedule(row))
        Next
    End Sub
    Public Sub New(ByVal EmployeeID As Integer, ByVal ContactID As Integer, ByVal StartDate As Date, ByVal EndDate As Date)
        For Each row As tblSchedule In (From x In db.tblSchedules Where (x.fldScheduleEmployeeID = EmployeeID) AndAlso (x.fldScheduleDate >= StartDate) AndAlso (x.fldScheduleDate <= EndDate) AndAlso (x.fldScheduleContactID = ContactID))
            Me.Add(New Schedule(row))
        Next
    End Sub

    Public Sub Save()
        For Each row As Schedule In Me
            ' A ScheduleID of zero or Nothing marks a row not yet in the database, so it is queued
            ' for insert. The SubmitChanges that follows runs once per row and commits every
            ' pending change on the context, not just this row's.
            If Utility.nz(row.ScheduleID, 0) = 0 Then
                db.tblSchedules.InsertOnSubmit(row.ScheduleTable)
            End If
            db.SubmitChanges()
            If row.ReminderNeedsUpdated Then
                ' A new event is created only for an unfinished row that has changed and has a
                ' popup or reminder set. For example, ReminderOn = True, HasChanged = True and
                ' Completed = False creates one. A completed row marks its event complete instead.
                ' The flag is cleared in every case, so the reminder is not processed again on the
                ' next Save.
                If ((row.Popup Or row.ReminderOn) And row.HasChanged) And (row.Completed = False) Then
                    Utility.CreateActivityListEvent(row)
                ElseIf row.Completed Then
                    Utility.CompleteActivityListEvent(row)
                End If
                row.ReminderNeedsUpdated = False
            End If
            If row.HasChanged Then
                row.HasChanged = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs the same steps as one pass of the loop in Save(), for a single appointment that need
    ''' not be in this list.
    ''' </summary>
    Public Sub Save(ByVal Appointment As Schedule)
        If Utility.nz(Appointment.ScheduleID, 0) = 0 Then
            db.tblSchedules.InsertOnSubmit(Appointment.ScheduleTable)
        End If
        db.SubmitChanges()
        If Appointment.ReminderNeedsUpdated Then
            If ((Appointment.Popup Or Appointment.ReminderOn) And Appointment.HasChanged) And (Appointment.Completed = False) Then
                Utility.CreateActivityListEvent(Appointment)
            ElseIf Appointment.Completed Then
                Utility.CompleteActivityListEvent(Appointment)
            End If
            Appointment.ReminderNeedsUpdated = False
        End If
        If Appointment.HasChanged Then
            Appointment.HasChanged = False
        End If
    End Sub
    ''' <summary>
    ''' The new Schedule is only added to the list. It is written to the database when Save sees its
    ''' zero ScheduleID.
    ''' </summary>
    Public Function AddNew() As Schedule
        Dim NewRecord As New Schedule
        NewRecord.ScheduleTable = New tblSchedule
        NewRecord.ScheduleTypeColor = System.Drawing.Color.LightGreen.ToArgb
        Me.Add(NewRecord)
        Return NewRecord
    End Function
    Public Sub Delete(ByVal appt As Schedule)
        ' Unsaved appointments have ScheduleID 0 and nothing to delete in the database, so they
        ' are only removed from the list. Saved ones are deleted and committed at once.
        If appt.ScheduleID <> 0 Then
            db.tblSchedules.DeleteOnSubmit(appt.ScheduleTable)
            Call db.SubmitChanges()
        End If
        Me.Remove(appt)
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Runs whatever the disposing argument is. Each Schedule is disposed and the list
            ' emptied before the shared context is released.
            For Each apt As Schedule In Me
                apt.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
        Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
