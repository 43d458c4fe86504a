' A WPF user control that lists one employee's time cards for the date picked on a calendar, in an
' editable grid with billable and total hour sums. Each list the grid depends on sits in the
' control's Resources dictionary, and the private list properties read and write it by key. On
' Loaded it builds the lookup lists, selects the current employee and today, and then loads the
' cards once. Any later change of date or employee goes through GetTimeCards, which saves the old
' list, loads a new one and rebinds the grid. Loading keeps the selection handlers quiet during
' setup, and the buttons only raise events for the host to handle.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Public Class TimeCardSummaryView
    Inherits System.Windows.Controls.UserControl


#Region " Class variable(s) & properties "
    ''' <summary>
    ''' Kept under the "RowBackBrush" resource key. The setter also assigns the brush to the grid's
    ''' RowBackground itself, so the grid shows the new brush whether or not it takes the value from
    ''' the resource.
    ''' </summary>
    Public Property NormalRowBackColor() As SolidColorBrush
        Get
            Return Me.Resources("RowBackBrush")
        End Get
        Set(ByVal value As SolidColorBrush)
            Me.Resources("RowBackBrush") = value
            Me.DataGrid1.RowBackground = Me.Resources("RowBackBrush")
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as NormalRowBackColor, using the "AltRowBackBrush" key and the grid's
    ''' AlternatingRowBackground.
    ''' </summary>
    Public Property AltRowBackColor() As SolidColorBrush
        Get
            Return Me.Resources("AltRowBackBrush")
        End Get
        Set(ByVal value As SolidColorBrush)
            Me.Resources("AltRowBackBrush") = value
            Me.DataGrid1.AlternatingRowBackground = Me.Resources("AltRowBackBrush")
        End Set
    End Property

    ''' <summary>
    ''' Each Show property stores its flag and collapses or shows one grid column. Collapsed removes
    ''' the column from the layout instead of leaving an empty gap. The field initializers only set
    ''' the flags, so they match the columns only if the XAML starts those columns the same way.
    ''' </summary>
    Private _ShowDate As Boolean = True
    Public Property ShowDate() As Boolean
        Get
            Return Me._ShowDate
        End Get
        Set(ByVal value As Boolean)
            Me._ShowDate = value
            If value = True Then
                Me.tcDate.Visibility = Windows.Visibility.Visible
            Else
                Me.tcDate.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Private _ShowProject As Boolean = False
    Public Property ShowProject() As Boolean
        Get
            Return Me._ShowProject
        End Get
        Set(ByVal value As Boolean)
            Me._ShowProject = value
            If value = True Then
                Me.tcProject.Visibility = Windows.Visibility.Visible
            Else
                Me.tcProject.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Private _ShowWorkCodeNumeric As Boolean = False
    Public Property ShowWorkCodeNumeric() As Boolean
        Get
            Return Me._ShowWorkCodeNumeric
        End Get
        Set(ByVal value As Boolean)
            Me._ShowWorkCodeNumeric = value
            If value = True Then
                Me.tcWorkCodeNumeric.Visibility = Windows.Visibility.Visible
            Else
                Me.tcWorkCodeNumeric.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Private _ShowWorkCodeDesc As Boolean = True
    Public Property ShowWorkCodeDesc() As Boolean
        Get
            Return Me._ShowWorkCodeDesc
        End Get
        Set(ByVal value As Boolean)
            Me._ShowWorkCodeDesc = value
            If value = True Then
                Me.tcWorkCode.Visibility = Windows.Visibility.Visible
            Else
                Me.tcWorkCode.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Private _ShowAccountNumber As Boolean = False
    Public Property ShowAccountNumber() As Boolean
        Get
            Return Me._ShowAccountNumber
        End Get
        Set(ByVal value As Boolean)
            Me._ShowAccountNumber = value
            If value = True Then
                Me.tcAccountNumber.Visibility = Windows.Visibility.Visible
            Else
                Me.tcAccountNumber.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    ''' <summary>
    ''' Despite its name, this flag controls the tcStatus column, which lists the assignment
    ''' choices.
    ''' </summary>
    Private _ShowProjectAssignment As Boolean = False
    Public Property ShowProjectAssignment() As Boolean
        Get
            Return Me._ShowProjectAssignment
        End Get
        Set(ByVal value As Boolean)
            Me._ShowProjectAssignment = value
            If value = True Then
                Me.tcStatus.Visibility = Windows.Visibility.Visible
            Else
                Me.tcStatus.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    ''' <summary>
    ''' One flag controls both the start time and end time columns together.
    ''' </summary>
    Private _ShowStartEndTimes As Boolean = True
    Public Property ShowStartEndTime() As Boolean
        Get
            Return Me._ShowStartEndTimes
        End Get
        Set(ByVal value As Boolean)
            Me._ShowStartEndTimes = value
            If value = True Then
                Me.tcStartTime.Visibility = Windows.Visibility.Visible
                Me.tcEndTime.Visibility = Windows.Visibility.Visible
            Else
                Me.tcStartTime.Visibility = Windows.Visibility.Collapsed
                Me.tcEndTime.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Private _ShowBillableTime As Boolean = True
    Public Property ShowBillableTime() As Boolean
        Get
            Return Me._ShowBillableTime
        End Get
        Set(ByVal value As Boolean)
            Me._ShowBillableTime = value
            If value = True Then
                Me.tcBillableTime.Visibility = Windows.Visibility.Visible
            Else
                Me.tcBillableTime.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Private _ShowBillableRate As Boolean = True
    Public Property ShowBillableRate() As Boolean
        Get
            Return Me._ShowBillableRate
        End Get
        Set(ByVal value As Boolean)
            Me._ShowBillableRate = value
            If value = True Then
                Me.tcBillableRate.Visibility = Windows.Visibility.Visible
            Else
                Me.tcBillableRate.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    Private _ShowNotes As Boolean = True
    Public Property ShowNotes() As Boolean
        Get
            Return Me._ShowNotes
        End Get
        Set(ByVal value As Boolean)
            Me._ShowNotes = value
            If value = True Then
                Me.tcNote.Visibility = Windows.Visibility.Visible
            Else
                Me.tcNote.Visibility = Windows.Visibility.Collapsed
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter only stores the list. GetTimeCards assigns it to the grid's ItemsSource
    ''' separately, after any blank card has been added.
    ''' </summary>
    Private Property TimeCardList() As TimeCardManager
        Get
            Return Me.Resources("TimeCardList")
        End Get
        Set(ByVal value As TimeCardManager)
            Me.Resources("TimeCardList") = value
        End Set
    End Property

    ''' <summary>
    ''' Storing this list also makes it the choice list of the tcCompany grid column. ProjectList
    ''' and AssignmentList do the same for their columns.
    ''' </summary>
    Private Property ContactList() As ContactNameManager
        Get
            Return Me.Resources("ContactList")
        End Get
        Set(ByVal value As ContactNameManager)
            Me.Resources("ContactList") = value
            Me.tcCompany.ItemsSource = Me.Resources("ContactList")
        End Set
    End Property

    Private _ContactListA As New List(Of String)

    Private Property EmployeeList() As EmployeeManager
        Get
            Return Me.Resources("EmployeeList")
        End Get
        Set(ByVal value As EmployeeManager)
            Me.Resources("EmployeeList") = value
        End Set
    End Property

    Private Property ProjectList() As ProjectManager
        Get
            Return Me.Resources("ProjectList")
        End Get
        Set(ByVal value As ProjectManager)
            Me.Resources("ProjectList") = value
            Me.tcProject.ItemsSource = Me.Resources("ProjectList")
        End Set
    End Property

    Private Property AssignmentList() As ProjectAssignmentManager
        Get
            Return Me.Resources("AssignmentList")
        End Get
        Set(ByVal value As ProjectAssignmentManager)
            Me.Resources("AssignmentList") = value
            Me.tcStatus.ItemsSource = Me.Resources("AssignmentList")
        End Set
    End Property

    Private Property WorkCodeList() As WorkCodeManager
        Get
            Return Me.Resources("WorkCodeList")
        End Get
        Set(ByVal value As WorkCodeManager)
            Me.Resources("WorkCodeList") = value
        End Set
    End Property
#End Region

#Region " Events "
    ''' <summary>
    ''' The control raises these events from its buttons and does nothing else on those clicks, so
    ''' the host must handle the options, recap, payroll and export actions.
    ''' </summary>
    Public Event OptionsClicked()
    Public Event RecapClicked()
    Public Event PayrollClicked()
    Public Event QBClicked()
#End Region

    ''' <summary>
    ''' Starts as True from its field initializer, before InitializeComponent runs. Because of that,
    ''' selection events raised during construction and during the Loaded handler exit early, and
    ''' the Loaded handler clears the flag once setup is done.
    ''' </summary>
    Private Loading As Object = True


#Region " Constructor(s) "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Calendar1.SelectedDate = DateTime.Now
        ' Opaque light blue-grey for normal rows and opaque white for alternating rows. Going
        ' through the properties puts the brushes in Resources and on the grid.
        Dim normalBackColor As SolidColorBrush = New SolidColorBrush(Color.FromArgb(255, 213, 223, 240))
        Dim altBackColor As SolidColorBrush = New SolidColorBrush(Color.FromArgb(255, 255, 255, 255))

        Me.NormalRowBackColor = normalBackColor
        Me.AltRowBackColor = altBackColor
    End Sub
#End Region

#Region " Form functions "
    Private Sub TimeCardSummaryView_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.Loading = True

        ' The company record of the current employee supplies the TimeCardClientsOnly flag passed
        ' to the contact list. The company object is disposed when the Using block ends, after all
        ' the lists are built.
        Using companyItem As New MyCompany(GetEmployeeCompanyID(GetEmployeeID))
            Me.EmployeeList = New EmployeeManager()
            Me.ContactList = New ContactNameManager(True, companyItem.MyCompany1.TimeCardClientsOnly)
            Me.WorkCodeList = New WorkCodeManager
            Me.ProjectList = New ProjectManager()
            Me.AssignmentList = New ProjectAssignmentManager()
        End Using
        ' The employee and date are set while Loading is still True, so their change handlers do
        ' not load the cards. GetTimeCards then loads once below. Because those handlers are
        ' skipped, SetPayrollPeriod is not run by these assignments.
        Me.cboEmployee.SelectedValue = GetEmployeeID()
        Me.Calendar1.SelectedDate = DateTime.Now
        Me.Loading = False
        Me.GetTimeCards()
    End Sub

    Private Sub Calendar1_SelectedDatesChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles Calendar1.SelectedDatesChanged
        ' Skipped during setup. After that, each date change first updates the pay period end text
        ' and then loads that date's cards.
        If Me.Loading = True Then Exit Sub

        Me.SetPayrollPeriod()
        Me.GetTimeCards()
    End Sub

    Private Sub cboEmployee_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cboEmployee.SelectionChanged
        If Me.Loading = True Then Exit Sub

        Me.GetTimeCards()
    End Sub
#End Region

#Region "Button Functions"

    Private Sub cmdOptions_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmdOptions.Click
        RaiseEvent OptionsClicked()
    End Sub

    Private Sub cmdRecapHours_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmdRecapHours.Click
        RaiseEvent RecapClicked()
    End Sub

    Private Sub cmdPayrollReport_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmdPayrollReport.Click
        RaiseEvent PayrollClicked()
    End Sub

    Private Sub cmdQBExport_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmdQBExport.Click
        RaiseEvent QBClicked()
    End Sub

#End Region

#Region "Datagrid handlers"
    ''' <summary>
    ''' When the user starts editing a row whose card has no employee or no date yet, such as a
    ''' newly added row, the card is stamped before editing goes on. The employee comes from the
    ''' combo box, or the current user if nothing is selected. The date comes from the calendar, or
    ''' today if no date is selected. For example, editing a new row while the calendar shows a date
    ''' gives the card that date.
    ''' </summary>
    Private Sub DataGrid1_BeginningEdit(ByVal sender As Object, ByVal e As Microsoft.Windows.Controls.DataGridBeginningEditEventArgs) Handles DataGrid1.BeginningEdit
        If e.Row.Item Is Nothing Then Exit Sub

        Dim tc As TimeCard = e.Row.Item

        ' Assigning Nothing to an Integer gives 0. Both branches below overwrite it anyway.
        Dim iEmployeeID As Integer = Nothing

        If tc.EmployeeID = Nothing Or tc.TimeCardDate = NullDate Then
            If Me.cboEmployee.SelectedItem Is Nothing Then
                iEmployeeID = GetEmployeeID()
            Else
                iEmployeeID = Me.cboEmployee.SelectedValue
            End If
            tc.EmployeeID = iEmployeeID

            If Me.Calendar1.SelectedDate.HasValue Then
                tc.TimeCardDate = Me.Calendar1.SelectedDate.Value
            Else
                tc.TimeCardDate = DateTime.Now.Date
            End If
        End If
    End Sub

#End Region
    ''' <summary>
    ''' After every cell edit, both hour totals are recalculated over the whole list.
    ''' </summary>
    Private Sub DataGrid1_CellEditEnding(sender As Object, e As Microsoft.Windows.Controls.DataGridCellEditEndingEventArgs) Handles DataGrid1.CellEditEnding
        SetBillableTime()
        SetTotalTime()
    End Sub


#Region "TextBox handlers for GotFocus, Loaded, UnFocused"

    ''' <summary>
    ''' Selects all the text when the box gets focus, so typing replaces the old value instead of
    ''' adding to it.
    ''' </summary>
    Private Sub TextBox_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If sender Is Nothing Then Exit Sub
        Dim txtBox As TextBox = TryCast(sender, TextBox)
        If txtBox Is Nothing Then Exit Sub

        txtBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Gives keyboard focus to the text box as soon as it is loaded, which also triggers the
    ''' select-all handler above.
    ''' </summary>
    Private Sub TextBox_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If sender Is Nothing Then Exit Sub
        Dim txtBox As TextBox = TryCast(sender, TextBox)
        If txtBox Is Nothing Then Exit Sub

        txtBox.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Deletes the grid's current card through the manager and then reloads with GetTimeCards. That
    ''' call saves the list before rebuilding it, and adds a blank card if the date is left empty.
    ''' Any exception is shown in a message box instead of being passed on.
    ''' </summary>
    Public Sub DeleteCurrentTimeCard()
        Try
            Dim toDelete As TimeCard = Me.DataGrid1.CurrentItem
            If toDelete Is Nothing Then Exit Sub

            Me.TimeCardList.Delete(toDelete)

            Me.GetTimeCards()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the list bound to the grid. If no cards have been loaded yet, TimeCardList is Nothing.
    ''' </summary>
    Public Sub SaveTimeCards()
        Me.TimeCardList.Save()
    End Sub

    ''' <summary>
    ''' Adds up BillableTime over every card in the list, including a blank added one. The
    ''' "#,##0.00" format shows 1234.5 as "1,234.50".
    ''' </summary>
    Private Sub SetBillableTime()
        If Me.TimeCardList Is Nothing Then Exit Sub

        Dim cumBillableTime As Double = 0
        For Each TC As TimeCard In Me.TimeCardList
            cumBillableTime += TC.BillableTime
        Next
        Me.tbBillHours.Text = cumBillableTime.ToString("#,##0.00")
    End Sub

    ''' <summary>
    ''' Same as SetBillableTime but with TotalTime, written to the total hours box.
    ''' </summary>
    Private Sub SetTotalTime()
        If Me.TimeCardList Is Nothing Then Exit Sub

        Dim cumTotalTime As Double = 0
        For Each TC As TimeCard In Me.TimeCardList
            cumTotalTime += TC.TotalTime
        Next

        Me.tbTotHours.Text = cumTotalTime.ToString("#,##0.00")
    End Sub

    ''' <summary>
    ''' With no date selected, the pay period box is cleared. Otherwise it shows the date
    ''' GetPayPeriod returns for the selected day, in short date form.
    ''' </summary>
    Private Sub SetPayrollPeriod()
        Dim selectedDate As DateTime
        If Me.Calendar1.SelectedDate.HasValue = False Then
            Me.tbPayPerEnd.Text = ""
            Exit Sub
        End If

        selectedDate = Me.Calendar1.SelectedDate.Value
        Me.tbPayPerEnd.Text = GetPayPeriod(selectedDate).ToShortDateString()

    End Sub

#Region " Get/Set the Employee Custom Settings "
    ''' <summary>
    ''' Copies the current employee's saved column choices into the Show properties, which also
    ''' shows or hides the columns. Only the first matching employee row is read. If there is none,
    ''' the columns keep their current state.
    ''' </summary>
    Private Sub GetEmployeeSettings()
        Using EmpList As New LinqLayer.EmployeeManager(GetEmployeeID)
            For Each emp As LinqLayer.Employee In EmpList
                Me.ShowAccountNumber = emp.TimeCardSummaryListShowAcctNumber
                Me.ShowBillableTime = emp.TimeCardSummaryListShowBillableTime
                Me.ShowDate = emp.TimeCardSummaryListShowDate
                Me.ShowNotes = emp.TimeCardSummaryListShowNotes
                Me.ShowProject = emp.TimeCardSummaryListShowProject
                Me.ShowBillableRate = emp.TimeCardSummaryListShowRate
                Me.ShowStartEndTime = emp.TimeCardSummaryListShowStartEndTimes
                Me.ShowProjectAssignment = emp.TimeCardSummaryListShowStatus
                Me.ShowWorkCodeNumeric = emp.TimeCardSummaryListShowWorkCode
                Me.ShowWorkCodeDesc = emp.TimeCardSummaryListShowWorkCodeDescription
                Exit For
            Next
        End Using
    End Sub

    ''' <summary>
    ''' The reverse of GetEmployeeSettings: it writes the current Show flags onto the first employee
    ''' row and saves it through the same manager.
    ''' </summary>
    Private Sub SetEmployeeSettings()
        Using EmpList As New LinqLayer.EmployeeManager(GetEmployeeID)
            For Each emp As LinqLayer.Employee In EmpList
                emp.TimeCardSummaryListShowAcctNumber = Me.ShowAccountNumber
                emp.TimeCardSummaryListShowBillableTime = Me.ShowBillableTime
                emp.TimeCardSummaryListShowDate = Me.ShowDate
                emp.TimeCardSummaryListShowNotes = Me.ShowNotes
                emp.TimeCardSummaryListShowProject = Me.ShowProject
                emp.TimeCardSummaryListShowRate = Me.ShowBillableRate
                emp.TimeCardSummaryListShowStartEndTimes = Me.ShowStartEndTime
                emp.TimeCardSummaryListShowStatus = Me.ShowProjectAssignment
                emp.TimeCardSummaryListShowWorkCode = Me.ShowWorkCodeNumeric
                emp.TimeCardSummaryListShowWorkCodeDescription = Me.ShowWorkCodeDesc
                EmpList.Save(emp)
                Exit For
            Next
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Needs both an employee and a date, and does nothing without them.
    ''' </summary>
    Private Sub GetTimeCards()
        If Me.cboEmployee.SelectedItem Is Nothing Then Exit Sub
        If Me.Calendar1.SelectedDate.HasValue = False Then Exit Sub

        'Try saving anything that may have been pending
        If Me.TimeCardList IsNot Nothing Then Me.TimeCardList.Save()

        Dim selectedID As Integer = Me.cboEmployee.SelectedValue
        Dim selectedDate As DateTime = Me.Calendar1.SelectedDate.Value

        ' The manager is loaded with the cards for the selected employee and date. Despite its
        ' name, emp holds time cards, not an employee.
        Dim emp As New TimeCardManager(selectedID, selectedDate)

        Dim oTimeCard As TimeCard
        ' An empty day gets one new card already stamped with the selected employee and date, so
        ' the grid always has a row to edit. For example, choosing a day with no cards shows one
        ' blank card for that day.
        If emp.Count = 0 Then
            oTimeCard = emp.AddNew
            oTimeCard.EmployeeID = selectedID
            oTimeCard.TimeCardDate = selectedDate
        End If

        ' The list is stored first and then bound to the grid. The totals are recalculated from
        ' this new list.
        Me.TimeCardList = emp
        Me.SetBoldedDays()

        Me.DataGrid1.ItemsSource = Me.TimeCardList
        Me.SetBillableTime() 'loops through timecards and adds up billable time
        Me.SetTotalTime()

    End Sub

    Private Sub SetBoldedDays()

    End Sub

End Class
