' Shows one employee's appointments for a single day as ScheduleViewItem controls inside
' AppointmentHolder, and writes item moves and resizes back to storage. Setting EmployeeID raises
' a private event. Its handler swaps in a ScheduleManager for that employee, removes the old item
' controls, and builds one item per appointment on CurrentDate. Each item's resize-complete and
' drag-drop-complete events go to SaveItem, which copies the item's start and duration onto the
' matching records and saves them. Item clicks are raised outward as AppointmentClicked with the
' schedule ID.
Partial Public Class ScheduleViewEmployee
    Public Event AppointmentClicked(ByVal ScheduleID As Integer)
    Public Event EmployeeIDChanged(ByVal EmployeeID As Integer)
    Private Event MyEmployeeIDChanged(ByVal EmployeeID As Integer)
    Private Event MyDateChanged(ByVal dte As Date)
    Private MinuteHeight = 1
    Private AppointmentCount As Integer = 0
    Private _Availability
#Region " Properties "
    Private Appointments As ScheduleManager
    Private _EmployeeID As Integer
    ''' <summary>
    ''' Keeps every item control created for the current employee, so the next reload can take them
    ''' back out of AppointmentHolder.
    ''' </summary>
    Private AppointmentItems As New List(Of ScheduleViewItem)
    Property EmployeeID()

        Get
            Return (_EmployeeID)
        End Get

        Set(ByVal value)
            _EmployeeID = value
            ' This triggers OnEmployeeIDChanged, so every assignment rebuilds the view, even one
            ' that repeats the current ID.
            RaiseEvent MyEmployeeIDChanged(value)
        End Set

    End Property
    Private _CurrentDate As Date = Date.Now
    Private DragStart As Integer
    Private Property CurrentDate() As Date
        Get
            Return _CurrentDate
        End Get
        Set(ByVal value As Date)
            _CurrentDate = value
            RaiseEvent MyDateChanged(value)
        End Set
    End Property
#End Region

#Region " Events "


#End Region

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.



        EmployeeID = GetEmployeeID()

    End Sub

#Region " Appointments "
    Private Sub OnEmployeeIDChanged(ByVal EmpID As Integer) Handles Me.MyEmployeeIDChanged

        ' The new manager is created before the old one is disposed, so Appointments never refers
        ' to a disposed manager.
        Dim OldAppointments As ScheduleManager = Appointments
        Appointments = New ScheduleManager(EmpID)
        If OldAppointments IsNot Nothing Then OldAppointments.Dispose()

        ' Errors are swallowed per item, so one failed removal does not stop the others, and the
        ' list is cleared afterwards regardless.
        For Each Appt In AppointmentItems
            Try
                Me.AppointmentHolder.Children.Remove(Appt)
                Appt = Nothing
            Catch ex As Exception

            End Try
        Next
        AppointmentItems.Clear()

        ' Comparing .Date on both sides ignores time of day, so any appointment on CurrentDate's
        ' calendar day matches.
        Dim results = From Appt In Appointments Where Appt.ScheduleDate.Date = Me.CurrentDate.Date

        For Each Appt In results


            Dim sItem As New ScheduleViewItem
            Me.AppointmentHolder.Children.Add(sItem)

            sItem.ScheduleID = Appt.ScheduleID
            ' Duration is in whole and fractional minutes, e.g. 9:00 to 10:30 gives 90.
            sItem.Duration = Appt.ScheduleEnd.Subtract(Appt.ScheduleBegin).TotalMinutes
            sItem.DisplayAs = Appt.DisplayAs
            sItem.Start = Appt.ScheduleBegin
            ' ScheduleTypeColor is read as a packed ARGB integer. Its red, green and blue channels
            ' are kept, and alpha is forced to 230, making the brush slightly translucent.
            Dim c As System.Drawing.Color = System.Drawing.Color.FromArgb(Appt.ScheduleTypeColor)
            Dim ac As New Windows.Media.Color
            ac.A = 230
            ac.R = c.R
            ac.G = c.G
            ac.B = c.B
            sItem.BackColor = New Windows.Media.SolidColorBrush(ac)


            AddHandler sItem.StartTimeChanged, AddressOf OnItemStartChanged
            AddHandler sItem.DurationChanged, AddressOf OnItemDurationChanged
            AddHandler sItem.ItemClick, AddressOf OnItemClicked
            AddHandler sItem.ItemResizeComplete, AddressOf OnItemResizeComplete
            AddHandler sItem.ItemDragDropComplete, AddressOf OnItemDragComplete
            ' The item is already a child of AppointmentHolder here but not yet in
            ' AppointmentItems.
            DetectConflict(sItem)

            AppointmentItems.Add(sItem)


        Next

    End Sub

    Private Sub OnItemClicked(ByRef Item As ScheduleViewItem)
        RaiseEvent AppointmentClicked(Item.ScheduleID)
    End Sub
    Private Sub OnItemDurationChanged(ByRef Item As ScheduleViewItem)
    End Sub
    Private Sub OnItemStartChanged(ByRef Item As ScheduleViewItem)
    End Sub
    ''' <summary>
    ''' Saving happens once a resize or drag finishes, not on each intermediate start or duration
    ''' change.
    ''' </summary>
    Private Sub OnItemResizeComplete(ByRef Item As ScheduleViewItem)
        SaveItem(Item)
    End Sub
    Private Sub OnItemDragComplete(ByRef Item As ScheduleViewItem)
        SaveItem(Item)
    End Sub

    Public Sub NavigateToScheduleID(ByVal SchedID As Integer)

    End Sub
    Public Sub NavigateToScheduleID(ByVal SchedID As Integer, ByVal schedDate As Date)
    End Sub
    Public Sub NavigateToScheduleID(ByVal SchedID As Integer, ByVal schedDate As Date, ByVal EmployeeID As Integer)

    End Sub

    Private Sub DetectConflict(ByRef Item As ScheduleViewItem)

        Dim SchedID = Item.ScheduleID
        ' Every item is sized to the holder's width minus 90 units.
        Item.Width = Me.AppointmentHolder.Width - 90

        ' This is a deferred query over the holder's other children, excluding this item by
        ' ScheduleID. Each child is cast to ScheduleViewItem only when enumerated.
        Dim results = From Appts In AppointmentHolder.Children.Cast(Of Object) Select Appt = CType(Appts, ScheduleViewItem) Where Appt.ScheduleID <> SchedID

    End Sub

#End Region

    Private Sub SaveItem(ByVal Item As ScheduleViewItem)

        Dim SchedID As Integer = Item.ScheduleID

        ' Every record with this ScheduleID is updated and saved in turn.
        Dim results = From Appts In Appointments Where Appts.ScheduleID = SchedID
        For Each Schedule In results

            Dim d As TimeSpan
            d = TimeSpan.FromMinutes(Item.Duration)

            ' Keeps only the hour and minute of the start, anchored to the fixed base date in the
            ' literal, so seconds are dropped. A 14:25 start becomes 14:25 on that base day.
            Schedule.StartTime = #12/30/1899#.AddHours(Item.Start.Hour).AddMinutes(Item.Start.Minute)
            Schedule.ScheduleBegin = Item.Start

            Schedule.ScheduleBeginTime = Schedule.StartTime

            Schedule.ScheduleEnd = Schedule.ScheduleBegin.Add(d)

            ' Both end values are their begin plus the same span, so each pair stays Duration
            ' minutes apart.
            Schedule.ScheduleEndTime = Schedule.ScheduleBeginTime.Add(d)

            ' Splits the span, e.g. 90 minutes gives 1 and 30. TimeSpan.Hours runs 0 to 23, so any
            ' whole days in the span are not kept.
            Schedule.DurationHr = d.Hours
            Schedule.DurationMin = d.Minutes

            Appointments.Save(Schedule)

        Next

    End Sub


    Private Sub BaseGrid_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs)

    End Sub
End Class
