' A WPF user control that shows one employee's activities as rows in a stack panel, filtered by
' date, category, search text and priority, with column headers that change the sort order. Every
' change to the filter state either raises FilterChanged or calls Filter, which clears the rows
' and then calls Filter2. Filter2 builds a fresh ActivityManager for the selected employee and
' removes the activities that fail each filter in turn. It then creates one WPFActivityListItem
' for each remaining activity and totals their budget hours. Events from a row come back through
' handlers that find the matching Activity in the current manager, change it and save it. Nothing
' is shown until the Loaded handler clears IsLoading, which happens only when the current employee
' is found in the combo box.
Imports System.Windows.Controls

Partial Public Class WPFActivityList
    Inherits UserControl

    ''' <summary>
    ''' Rebuilt on every Filter2 pass, after the previous one is disposed, so it holds exactly the
    ''' activities on screen. The row handlers search it by EventID.
    ''' </summary>
    Dim AM As ActivityManager
    ''' <summary>
    ''' Enumerated once, in the Loaded handler, to fill the employee combo box.
    ''' </summary>
    Dim EM As New EmployeeManager(True)
    Dim _EmployeeID As Integer
    ''' <summary>
    ''' The setters below also write the matching check box. Filter2 reads the check boxes rather
    ''' than these fields, so a value set here takes effect through its check box.
    ''' </summary>
    Private _showSchedule = True
    Private _showProjects = True
    Private _showAssignments = True
    Private _showDocuments = True
    Private _showCalls = True
    Private _showToDos = True
    Private _showEmail = True
    Private _showAlerts = True
    ''' <summary>
    ''' Stored by UseReceivedDate. Filter and Filter2 choose between the due and received dates by
    ''' reading optReceived instead.
    ''' </summary>
    Private _ShowCreatedDate As Object = False
    ''' <summary>
    ''' Rows built by the last Filter2 pass, kept in step with StackPanel1's children so that
    ''' selection and width changes can reach every row.
    ''' </summary>
    Dim items As New List(Of WPFActivityListItem)
    ''' <summary>
    ''' Stays True until the Loaded handler finds and selects the current employee, and Filter does
    ''' nothing while it is True.
    ''' </summary>
    Dim IsLoading = True
    ''' <summary>
    ''' The sort column and direction passed to the ActivityManager constructor. The header click
    ''' handlers change them and then refilter.
    ''' </summary>
    Dim OrderBy As ActivityManager.OrderBy = ActivityManager.OrderBy.EventDate
    Dim Descending As Boolean = True
    Dim Current As Activity
    Dim Dragging = False
    Dim DueDate As Boolean = True
    Dim IsFiltering As Boolean = False

    ''' <summary>
    ''' Raised by every public property setter and handled by Filter.
    ''' </summary>
    Private Event FilterChanged()
    Public Event ItemDoubleClicked(EventID As Integer)
    Public Event UnDockClicked()

    Public Property EmployeeID() As Integer
        Get
            Return _EmployeeID
        End Get
        Set(ByVal value As Integer)
            _EmployeeID = value
            ' Selects the combo item named "E" plus the ID, as built in the Loaded handler. If no
            ' item has that name, the selection becomes Nothing, so Filter clears the rows and
            ' Filter2 exits before adding any.
            Me.cboEmployee.SelectedItem = Me.cboEmployee.Items.Cast(Of ComboBoxItem)().FirstOrDefault(Function(i) i.Name = "E" & value)
            RaiseEvent FilterChanged()
        End Set
    End Property

    Public Property ShowSchedule() As Boolean
        Get
            Return _showSchedule
        End Get
        Set(ByVal value As Boolean)
            _showSchedule = value
            Me.chkSchedule.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property

    Public Property ShowProjects() As Boolean
        Get
            Return _showProjects
        End Get
        Set(ByVal value As Boolean)
            _showProjects = value
            Me.chkProjects.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property


    Public Property ShowAssignments() As Boolean
        Get
            Return _showAssignments
        End Get
        Set(ByVal value As Boolean)
            _showAssignments = value
            Me.chkAssignments.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property


    Public Property ShowDocuments() As Boolean
        Get
            Return _showDocuments
        End Get
        Set(ByVal value As Boolean)
            _showDocuments = value
            Me.chkDocuments.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property


    Public Property ShowCalls() As Boolean
        Get
            Return _showCalls
        End Get
        Set(ByVal value As Boolean)
            _showCalls = value
            Me.chkCalls.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property


    Public Property ShowToDos() As Boolean
        Get
            Return _showToDos
        End Get
        Set(ByVal value As Boolean)
            _showToDos = value
            Me.chkToDos.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property

    Public Property ShowEmail() As Boolean
        Get
            Return _showEmail
        End Get
        Set(ByVal value As Boolean)
            _showEmail = value
            Me.chkEmail.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property

    Public Property ShowAlerts() As Boolean
        Get
            Return _showAlerts
        End Get
        Set(ByVal value As Boolean)
            _showAlerts = value
            Me.chkAlerts.IsChecked = value
            RaiseEvent FilterChanged()
        End Set
    End Property


    Public Property UseReceivedDate() As Boolean
        Get
            Return _ShowCreatedDate
        End Get
        Set(ByVal value As Boolean)
            _ShowCreatedDate = value
            RaiseEvent FilterChanged()
        End Set
    End Property


    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The shared entry point for refiltering, which also handles typing in the search box. Because
    ''' the panel and the items list are cleared here, Filter2 only ever adds rows.
    ''' </summary>
    Sub Filter() Handles Me.FilterChanged, txtSearch.TextChanged
        If IsLoading = True Then Exit Sub
        StackPanel1.Children.Clear()
        items.Clear()
        ' The column header follows the received/due option before the rows are rebuilt.
        If nz(optReceived.IsChecked, False) Then
            lDue.Text = "Received Date"
        Else
            lDue.Text = "Due Date"
        End If
        Filter2()
    End Sub

    ''' <summary>
    ''' Filters in a fixed order: the typed date range or due-date preset, then categories, then
    ''' search text, then priority, and finally builds the rows. Each stage removes activities from
    ''' AM in place using the same loop shape.
    ''' </summary>
    Private Sub Filter2()

        If IsLoading = True Then Exit Sub

        If Me.cboEmployee.SelectedItem Is Nothing Then Exit Sub

        Dim selected As ComboBoxItem = Me.cboEmployee.SelectedItem
        Dim EmployeeID As Integer
        ' Item names are "E" plus the employee ID, so stripping "E" leaves the digits, which
        ' convert implicitly to Integer; for example "E42" gives 42.
        EmployeeID = selected.Name.Replace("E", "")

        ' The previous manager is disposed before it is replaced, and every pass queries again
        ' with the current OrderBy and Descending.
        If AM Is Nothing = False Then AM.Dispose()
        AM = New ActivityManager(EmployeeID, OrderBy, Descending, False)

        ' A typed From or To date overrides the due-date preset: the combo is reset to "(All)",
        ' and this branch compares each item's ActivityListDate with the bounds.
        If (txtFrom.Text <> "" = True Or txtTo.Text <> "" = True) And optDue.IsChecked Then
            Me.cboDueDate.Text = "(All)"
            Dim index As Integer = 0
            Dim n As Integer
            ' Every filter loop uses this removal pattern. The For bound is evaluated once, so n
            ' runs once for each original item, while index points at the current item in the
            ' shrinking list. After a removal, index is decremented and then incremented, so it
            ' stays put and the item that slid into that slot is checked next. For example, with
            ' A, B and C and A removed, index stays 0 and B is read next.
            For n = 0 To AM.Count - 1
                Dim Activity As Activity
                Activity = AM.Item(index)
                Dim EventDate As New Date
                EventDate = Activity.ActivityListDate.Date
                If txtFrom.Text <> "" = True And txtTo.Text <> "" Then
                    ' Both bounds are inclusive: with From 1/1 and To 1/31, an item dated 1/31 is
                    ' kept. The time of day was already dropped by .Date above.
                    If EventDate < CDate(txtFrom.Text) Or EventDate > txtTo.Text Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                ElseIf txtFrom.Text = "" = True And txtTo.Text <> "" Then
                    If EventDate > CDate(txtTo.Text) Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                ElseIf txtFrom.Text <> "" = True And txtTo.Text = "" Then
                    If EventDate < CDate(txtFrom.Text) Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                End If
                index += 1
            Next
        Else
            ' The same range test as above, but measured against the received date returned by
            ' GetEventReceivedDate.
            If (txtFrom.Text <> "" = True Or txtTo.Text <> "" = True) And Not optDue.IsChecked Then
                Me.cboDueDate.Text = "(All)"
                Dim index As Integer = 0
                Dim n As Integer
                For n = 0 To AM.Count - 1
                    Dim Activity As Activity
                    Activity = AM.Item(index)
                    Dim EventDate As New Date
                    EventDate = GetEventReceivedDate(Activity)
                    If txtFrom.Text <> "" = True And txtTo.Text <> "" Then
                        If EventDate < CDate(txtFrom.Text) Or EventDate > txtTo.Text Then
                            AM.Remove(Activity)
                            index -= 1
                        End If
                    ElseIf txtFrom.Text = "" = True And txtTo.Text <> "" Then
                        If EventDate > CDate(txtTo.Text) Then
                            AM.Remove(Activity)
                            index -= 1
                        End If
                    ElseIf txtFrom.Text <> "" = True And txtTo.Text = "" Then
                        If EventDate < CDate(txtFrom.Text) Then
                            AM.Remove(Activity)
                            index -= 1
                        End If
                    End If
                    index += 1
                Next
            ElseIf Me.cboDueDate.Text = "All" Or Me.cboDueDate.Text = "" Then
                Dim index As Integer = 0
                Dim n As Integer
                For n = 0 To AM.Count - 1
                    Dim Activity As Activity
                    Activity = AM.Item(index)
                    Dim EventDate As Date
                    EventDate = Activity.ActivityListDate
                    EventDate = EventDate.Date
                    If EventDate > Date.Now.Date Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                    index += 1
                Next
            ElseIf Me.cboDueDate.Text = "Today" Then
                Dim index As Integer = 0
                Dim n As Integer
                For n = 0 To AM.Count - 1
                    Dim Activity As Activity
                    Activity = AM.Item(index)
                    Dim EventDate As Date
                    EventDate = Activity.ActivityListDate
                    EventDate = EventDate.Date
                    If EventDate <> Date.Now.Date Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                    index += 1
                Next
            ElseIf Me.cboDueDate.Text = "Tomorrow" Then
                Dim index As Integer = 0
                Dim n As Integer
                For n = 0 To AM.Count - 1
                    Dim Activity As Activity
                    Activity = AM.Item(index)
                    Dim EventDate As Date
                    EventDate = Activity.ActivityListDate
                    EventDate = EventDate.Date
                    If EventDate <> Date.Now.AddDays(1).Date Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                    index += 1
                Next
            ElseIf Me.cboDueDate.Text = "This Week" Then
                ' Date2 becomes the Monday and Date1 the Sunday of the current week. For example,
                ' on Wednesday the 10th, Date2 is the 8th and Date1 the 14th; on a Sunday, Date2
                ' is six days back and Date1 is today.
                Dim Date1 As Date
                Date1 = Date.Now.Date
                Dim Date2 As Date
                Date2 = Date.Now.Date
                Select Case Date.Now.DayOfWeek
                    Case DayOfWeek.Sunday
                        Date2 = Date2.AddDays(-6)
                    Case DayOfWeek.Monday
                        Date1 = Date1.AddDays(6)
                    Case DayOfWeek.Tuesday
                        Date1 = Date1.AddDays(5)
                        Date2 = Date2.AddDays(-1)
                    Case DayOfWeek.Wednesday
                        Date1 = Date1.AddDays(4)
                        Date2 = Date2.AddDays(-2)
                    Case DayOfWeek.Thursday
                        Date1 = Date1.AddDays(3)
                        Date2 = Date2.AddDays(-3)
                    Case DayOfWeek.Friday
                        Date1 = Date1.AddDays(2)
                        Date2 = Date2.AddDays(-4)
                    Case DayOfWeek.Saturday
                        Date1 = Date1.AddDays(1)
                        Date2 = Date2.AddDays(-5)
                End Select
                Dim index As Integer = 0
                Dim n As Integer
                For n = 0 To AM.Count - 1
                    Dim Activity As Activity
                    Activity = AM.Item(index)
                    ' Keeps items from Date2 through Date1, both inclusive.
                    If (Activity.ActivityListDate.Date < Date2.Date) Or (Activity.ActivityListDate.Date > Date1.Date) Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                    index += 1
                Next
            ElseIf Me.cboDueDate.Text = "Overdue" Then
                Dim index As Integer = 0
                Dim n As Integer
                For n = 0 To AM.Count - 1
                    Dim Activity As Activity
                    Activity = AM.Item(index)
                    If Activity.ActivityListDate.Date >= Date.Now.Date Then
                        AM.Remove(Activity)
                        index -= 1
                    End If
                    index += 1
                Next
            End If
        End If

        ' Category filter: an unchecked box removes its event types. IsChecked is nullable, so an
        ' indeterminate box compares to Nothing and its items are kept.
        Dim i As Integer = 0
        Dim j As Integer
        For j = 0 To AM.Count - 1
            Dim Activity As Activity
            Activity = AM.Item(i)
            If Me.chkProjects.IsChecked = False Then
                ' Each matching check decrements i, so this loop relies on no event type appearing
                ' in more than one group.
                If Activity.EventTypeID = PROJECT_EVENT Or Activity.EventTypeID = DEAD_EVENT Or Activity.EventTypeID = CASE_EVENT Or Activity.EventTypeID = UNPROCESSED_EVENT Or Activity.EventTypeID = EXTENSION_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            If Me.chkAlerts.IsChecked = False Then
                If Activity.EventTypeID = ALERT_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            If Me.chkAssignments.IsChecked = False Then
                If Activity.EventTypeID = STAT_EVENT Or Activity.EventTypeID = CASE_STAT_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            If Me.chkCalls.IsChecked = False Then
                If Activity.EventTypeID = CALL_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            If Me.chkDocuments.IsChecked = False Then
                If Activity.EventTypeID = DOCUMENT_EVENT Or Activity.EventTypeID = REVIEW_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            If Me.chkEmail.IsChecked = False Then
                If Activity.EventTypeID = EMAIL_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            If Me.chkSchedule.IsChecked = False Then
                If Activity.EventTypeID = SCHD_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            If Me.chkToDos.IsChecked = False Then
                If Activity.EventTypeID = TODO_EVENT Then
                    AM.Remove(Activity)
                    i -= 1
                End If
            End If
            i += 1
        Next

        ' "Search" is the placeholder text, so both it and an empty box skip the search filter.
        If Me.txtSearch.Text <> "Search" = True And Me.txtSearch.Text <> "" Then
            Dim index As Integer = 0
            Dim n As Integer
            For n = 0 To AM.Count - 1
                Dim Activity As Activity
                Activity = AM.Item(index)
                ' A case-insensitive substring test. An item is dropped only if neither
                ' Description nor EventFrom contains the text; for example, "smith" keeps an item
                ' from "Smith & Co".
                If Activity.Description.ToLower.Contains(Me.txtSearch.Text.ToLower) = False And Activity.EventFrom.ToLower.Contains(Me.txtSearch.Text.ToLower) = False Then
                    AM.Remove(Activity)
                    index -= 1
                End If
                index += 1
            Next
        End If

        ' The sentinel here is lower-case "(all)", unlike the due-date combo's "(All)". The match
        ' is exact text against Priority.ToString, so the combo entries must read the same way.
        If Me.cboPriority.Text <> "(all)" Then
            Dim index As Integer = 0
            Dim n As Integer
            For n = 0 To AM.Count - 1
                Dim Activity As Activity
                Activity = AM.Item(index)
                If Activity.Priority.ToString <> Me.cboPriority.Text Then
                    AM.Remove(Activity)
                    index -= 1
                End If
                index += 1
            Next
        End If

        ' Builds one row for each remaining activity, in AM's order.
        Dim Act As Activity
        For Each Act In AM
            Dim Image As System.Windows.Media.Imaging.BitmapImage
            ' Picks the icon from the raw event type ID; any ID not listed gets the billing icon.
            Select Case Act.EventTypeID
                Case 1
                    Image = GetBitmapImageFromBitmap(My.Resources.ico_call)
                Case 2
                    Image = GetBitmapImageFromBitmap(My.Resources.ico_call)
                Case 3
                    Image = GetBitmapImageFromBitmap(My.Resources.ico_schd)
                Case 4, 5, 6, 8
                    Image = GetBitmapImageFromBitmap(My.Resources.ico_proj)
                Case 13, 17
                    Image = GetBitmapImageFromBitmap(My.Resources.ico_doc)
                Case Else
                    Image = GetBitmapImageFromBitmap(My.Resources.ico_billing)
            End Select
            ' The received option is passed in so each row can show the matching date.
            Dim ListItem As New WPFActivityListItem(Act.EventID, Act.ContactID, GetEventDueDate(Act), GetEventReceivedDate(Act), Act.Description, Act.EventFrom, Act.Done, Act.BudgetHours, Act.Priority, Act.EventTypeID, Image, Act.Unread, optReceived.IsChecked)
            ' Row events are routed to the handlers below, which look up the activity in AM by
            ' EventID.
            AddHandler ListItem.UnreadChanged, AddressOf UnreadChanged
            AddHandler ListItem.PriorityChanged, AddressOf PriorityChanged
            AddHandler ListItem.CompletedChanged, AddressOf DoneChanged
            AddHandler ListItem.SelectItem, AddressOf SelectionChanged
            AddHandler ListItem.ItemDoubleClicked, AddressOf OnItemDoubleClicked
            ' Rows take the panel's width, and the SizeChanged handler keeps them in step
            ' afterwards.
            ListItem.Width = StackPanel1.Width
            items.Add(ListItem)
            StackPanel1.Children.Add(ListItem)
        Next
        Dim TotalHours As Double = 0
        For Each Act In AM
            TotalHours += Act.BudgetHours
        Next
        ' For example, three items of 1.5, 2.25 and 0.333 hours read "3 Items for 4.08 Hours".
        lHours.Text = String.Format("{0} Items for {1} Hours", AM.Count, Math.Round(TotalHours, 2))
    End Sub

    ''' <summary>
    ''' Re-raised only when the ID is in the current manager, so a row from an earlier pass raises
    ''' nothing.
    ''' </summary>
    Private Sub OnItemDoubleClicked(EventID As Integer)
        For Each Act In AM
            If Act.EventID = EventID Then
                RaiseEvent ItemDoubleClicked(EventID)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps one row selected: every other row is deselected, and the chosen row loses its unread
    ''' mark.
    ''' </summary>
    Private Sub SelectionChanged(EventID As Integer)
        For Each item In items
            If item.EventID <> EventID Then
                item.Deselect()
            Else
                If item.Unread Then
                    item.Unread = False
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the row's change back to the matching activity and saves it through the manager. Only
    ''' the first match is changed.
    ''' </summary>
    Private Sub UnreadChanged(EventID As Integer, Unread As Boolean)
        For Each Act In AM
            If Act.EventID = EventID Then
                Act.Unread = Unread
                AM.Save(Act)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like UnreadChanged, then passes the saved activity to CompleteActivityListEvent.
    ''' </summary>
    Private Sub DoneChanged(EventID As Integer, Completed As Boolean)
        For Each Act In AM
            If Act.EventID = EventID Then
                Act.Done = Completed
                AM.Save(Act)
                CompleteActivityListEvent(Act)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works like UnreadChanged, then calls UpdateActivityListEventPriority with the new value.
    ''' </summary>
    Private Sub PriorityChanged(EventID As Integer, value As Integer)
        For Each Act In AM
            If Act.EventID = EventID Then
                Act.Priority = value
                AM.Save(Act)
                UpdateActivityListEventPriority(Act, value)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restores the category check boxes from saved settings before any filtering happens, since
    ''' IsLoading is still True here.
    ''' </summary>
    Private Sub WPFActivityList_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Dim EmployeeID As Integer = GetEmployeeID()
        Me.imgUnDock.Source = GetBitmapImageFromBitmap(My.Resources.OTP2x2)

        Me.chkAlerts.IsChecked = My.Settings.AL_Alerts
        Me.chkAssignments.IsChecked = My.Settings.AL_Assignments
        Me.chkCalls.IsChecked = My.Settings.AL_Calls
        Me.chkDocuments.IsChecked = My.Settings.AL_Documents
        Me.chkEmail.IsChecked = My.Settings.AL_Email
        Me.chkProjects.IsChecked = My.Settings.AL_Projects
        Me.chkSchedule.IsChecked = My.Settings.AL_Schedule
        Me.chkToDos.IsChecked = My.Settings.AL_ToDos

        Dim Employee As Employee
        ' Registers this control in ActivityForm.
        ActivityForm = Me
        ' Each combo item is named "E" plus the ID so that EmployeeID and Filter2 can find and
        ' parse it.
        For Each Employee In EM
            Dim Item As New ComboBoxItem
            Item.Content = Employee.FullName
            Item.Name = "E" & Employee.EmployeeID
            Me.cboEmployee.Items.Add(Item)
            ' Loading ends only here. If the current employee is not in the list, IsLoading stays
            ' True and Filter never shows anything.
            If Employee.EmployeeID = EmployeeID Then
                IsLoading = False
                Me.cboEmployee.SelectedItem = Item
            End If
        Next
        ' The first real filter pass, with the current employee already selected.
        Filter()
    End Sub

    Private Sub WPFActivityList_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles MyBase.SizeChanged
        For Each item In items
            item.Width = StackPanel1.Width
        Next
    End Sub

    ''' <summary>
    ''' Clears the "Search" placeholder on click; the text change then refilters with no search
    ''' term.
    ''' </summary>
    Private Sub txtSearch_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If Me.txtSearch.Text = "Search" Then
            Me.txtSearch.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clicking the active sort column flips the direction. Switching to the due-date column starts
    ''' ascending, while switching to any other column starts descending.
    ''' </summary>
    Private Sub lDue_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If OrderBy = ActivityManager.OrderBy.EventDate Then
            Descending = Not Descending
        Else
            Descending = False
            OrderBy = ActivityManager.OrderBy.EventDate
        End If
        Filter()
    End Sub

    Private Sub lTask_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If OrderBy = ActivityManager.OrderBy.Description Then
            Descending = Not Descending
        Else
            Descending = True
            OrderBy = ActivityManager.OrderBy.Description
        End If
        Filter()
    End Sub

    Private Sub lContact_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If OrderBy = ActivityManager.OrderBy.Company Then
            Descending = Not Descending
        Else
            Descending = True
            OrderBy = ActivityManager.OrderBy.Company
        End If
        Filter()
    End Sub

    Private Sub lPriority_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If OrderBy = ActivityManager.OrderBy.Priority Then
            Descending = Not Descending
        Else
            Descending = True
            OrderBy = ActivityManager.OrderBy.Priority
        End If
        Filter()
    End Sub


    Private Sub lHours_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If OrderBy = ActivityManager.OrderBy.Hours Then
            Descending = Not Descending
        Else
            Descending = True
            OrderBy = ActivityManager.OrderBy.Hours
        End If
        Filter()
    End Sub

    Private Sub txtTo_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs)
        Dim result As New Date

        ' Each edit is applied once it parses or the box is empty. When the box loses focus,
        ' text that parses is rewritten in short date form, and text that fails shows a message
        ' and clears the box.
        If txtTo.Text = "" OrElse Date.TryParse(txtTo.Text, result) Then Filter()
    End Sub

    ''' <summary>
    ''' Rewriting valid text in short date form raises TextChanged and refilters. Clearing invalid
    ''' text also refilters, with no To bound.
    ''' </summary>
    Private Sub txtTo_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txtTo.LostFocus
        Try
            If txtTo.Text = "" Then Exit Sub
            Dim result As Date = CDate(txtTo.Text)
            txtTo.Text = result.ToShortDateString
        Catch ex As Exception
            MsgBox("To Date must be in 'mm/dd/yy' format")
            txtTo.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same rule as txtTo_TextChanged, for the From bound.
    ''' </summary>
    Private Sub txtFrom_TextChanged(sender As Object, e As System.Windows.Controls.TextChangedEventArgs)
        Dim result As New Date

        If txtFrom.Text = "" OrElse Date.TryParse(txtFrom.Text, result) Then Filter()
    End Sub

    ''' <summary>
    ''' Follows the same steps as txtTo_LostFocus, for the From bound.
    ''' </summary>
    Private Sub txtFrom_LostFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txtFrom.LostFocus
        Try
            If txtFrom.Text = "" Then Exit Sub
            Dim result As Date = CDate(txtFrom.Text)
            txtFrom.Text = result.ToShortDateString
        Catch ex As Exception
            MsgBox("From Date must be in 'mm/dd/yy' format")
            txtFrom.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Raises UnDockClicked for the host to act on.
    ''' </summary>
    Private Sub imgUnDock_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles imgUnDock.MouseLeftButtonUp
        RaiseEvent UnDockClicked()
    End Sub

    ''' <summary>
    ''' Uses Hidden rather than Collapsed, so the image keeps its layout space when it is not shown.
    ''' </summary>
    Public Sub SetUnDockVisibility(visible As Boolean)
        If visible Then
            Me.imgUnDock.Visibility = Windows.Visibility.Visible
        Else
            Me.imgUnDock.Visibility = Windows.Visibility.Hidden
        End If
    End Sub
End Class
