''' <summary>
''' Loads employee rows into a list of Employee wrappers and writes them back through one data
''' context, which lives in the db field from construction until Dispose. Each constructor filters
''' tblEmployees in its own way and wraps every matching row. Save inserts wrappers whose EmployeeID
''' is still 0 and submits the changes. Any saving therefore has to happen before Dispose, and
''' Dispose also disposes every Employee in the list.
''' </summary>
Public Class EmployeeManager
    Inherits System.Collections.Generic.List(Of LinqLayer.Employee)
    Implements IDisposable

    ''' <summary>
    ''' The context is created with the field, so it is already open when a constructor body runs;
    ''' Save and Dispose use this same context.
    ''' </summary>
    Dim db As OfficeToolsDataContext = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    Public Sub New()
        ' Only rows with fldCurrent = True are loaded, ordered ascending by fldSortOrder.
        For Each c As LinqLayer.tblEmployee In db.tblEmployees.Where(Function(e) e.fldCurrent = True).OrderBy(Function(e) e.fldSortOrder)
            Dim EventType As LinqLayer.Employee
            EventType = New LinqLayer.Employee(c)
            Me.Add(EventType)
        Next
    End Sub
    Public Sub New(ByVal Current As Boolean)
        ' Passing False loads only the non-current employees, not all of them.
        For Each c As LinqLayer.tblEmployee In db.tblEmployees.Where(Function(e) e.fldCurrent = Current).OrderBy(Function(e) e.fldSortOrder)
            Dim EventType As LinqLayer.Employee
            EventType = New LinqLayer.Employee(c)
            Me.Add(EventType)
        Next
    End Sub
    Public Sub New(ByVal EmployeeID As Integer)
        ' No ordering is applied; an ID that matches no row leaves the list empty.
        For Each c As LinqLayer.tblEmployee In db.tblEmployees.Where(Function(e) e.fldEmployeeID = EmployeeID)
            Dim EventType As LinqLayer.Employee
            EventType = New LinqLayer.Employee(c)
            Me.Add(EventType)
        Next
    End Sub
    Public Function GetEmployee(ByVal EmployeeID As Integer) As LinqLayer.Employee
        For Each e As LinqLayer.Employee In Me
            If e.EmployeeID = EmployeeID Then
                Return e
            End If
        Next
        ' When no match is found, a new blank Employee is returned instead of Nothing, so callers
        ' cannot tell "not found" from a real record by a null check.
        Return New LinqLayer.Employee
    End Function
    Public Overloads Sub Save()
        For Each e As LinqLayer.Employee In Me
            ' An EmployeeID of 0 marks a row that was never saved, so only those rows are queued
            ' for insert.
            If e.EmployeeID = 0 Then
                db.tblEmployees.InsertOnSubmit(e.EmployeeTable)
            End If
            ' SubmitChanges runs once per list entry, so a list of 5 employees issues 5 submits.
            db.SubmitChanges()
        Next
    End Sub
    Public Overloads Sub Save(ByVal Emp As LinqLayer.Employee)
        If Emp.EmployeeID = 0 Then
            db.tblEmployees.InsertOnSubmit(Emp.EmployeeTable)
        End If
        db.SubmitChanges()
    End Sub
#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing argument is not consulted; the guard alone stops a second call from
        ' disposing the contents again.
        If Not Me.disposedValue Then
            For Each e As LinqLayer.Employee In Me
                e.Dispose()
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
