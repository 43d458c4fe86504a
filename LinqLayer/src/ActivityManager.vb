Imports System.Data.Linq

''' <summary>
''' The activity list (tblCurrentEvents) of one employee, sharing one data context for loading
''' and saving, like the other managers.
''' </summary>
Public Class ActivityManager
    Inherits List(Of Activity)
    Implements IDisposable

    Public Enum OrderBy
        EventDate
        Description
        Company
        Priority
        Hours
    End Enum

    Private db As New OfficeToolsDataContext(GetSQLConnectionString)

    ''' <summary>An empty list, for looking up, creating and saving activities.</summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The employee's activities that are on the list by AsOfDate (no list date counts as on it),
    ''' done ones only when ShowDone is set; by event date.
    ''' </summary>
    Public Sub New(ByVal EmployeeID As Integer, ByVal ShowDone As Boolean, ByVal AsOfDate As Date)
        Dim q = From x In db.tblCurrentEvents _
                Where x.fldEmployeeID = EmployeeID _
                And (ShowDone OrElse x.fldDone Is Nothing OrElse x.fldDone = False) _
                And (x.fldActivityListDate Is Nothing OrElse x.fldActivityListDate <= AsOfDate.Date.AddDays(1)) _
                Order By x.fldDate
        For Each e In q
            Me.Add(New Activity(e))
        Next
    End Sub

    ''' <summary>The employee's activities that are not dismissed, sorted by the given column.</summary>
    Public Sub New(ByVal EmployeeID As Integer, ByVal Order As OrderBy, ByVal Descending As Boolean, ByVal ShowDone As Boolean)
        Dim q = From x In db.tblCurrentEvents _
                Where x.fldEmployeeID = EmployeeID _
                And (x.fldDismissed Is Nothing OrElse x.fldDismissed = False) _
                And (ShowDone OrElse x.fldDone Is Nothing OrElse x.fldDone = False)
        Dim list As New List(Of Activity)
        For Each e In q
            list.Add(New Activity(e))
        Next
        Dim key As Func(Of Activity, Object)
        Select Case Order
            Case OrderBy.Description : key = Function(a) a.Description
            Case OrderBy.Company : key = Function(a) a.CompanyName
            Case OrderBy.Priority : key = Function(a) a.Priority
            Case OrderBy.Hours : key = Function(a) a.BudgetHours
            Case Else : key = Function(a) a.EventDate.Date.Add(a.EventTime.TimeOfDay)
        End Select
        Me.AddRange(If(Descending, list.OrderByDescending(key), list.OrderBy(key)))
    End Sub

    ''' <summary>The activity with that EventID, whether or not it is in the list; Nothing when there is none.</summary>
    Public Function GetActivity(ByVal EventID As Integer) As Activity
        For Each a In Me
            If a.EventID = EventID Then Return a
        Next
        Dim row = db.tblCurrentEvents.FirstOrDefault(Function(x) x.fldEventID = EventID)
        If row Is Nothing Then Return Nothing
        Dim act As New Activity(row)
        Me.Add(act)
        Return act
    End Function

    ''' <summary>A new activity in the list; it is stored by Save.</summary>
    Public Function Create() As Activity
        Dim a As New Activity
        Me.Add(a)
        Return a
    End Function

    ''' <summary>
    ''' Inserts a new activity (EventID 0) or writes the changes of a stored one.
    ''' </summary>
    Public Sub Save(ByVal a As Activity)
        If a.EventID = 0 Then
            db.tblCurrentEvents.InsertOnSubmit(a.ActivityTable)
        End If
        db.SubmitChanges()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Clear()
        db.Dispose()
    End Sub
End Class
