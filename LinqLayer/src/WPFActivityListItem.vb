' Displays one activity as a selectable WPF row: contact, a relative due or received date, hours,
' description, a priority combo box, a done check box and a type image. The full constructor
' copies its arguments into the private fields and the controls, then paints the past-due
' highlight. Mouse, check-box and combo-box handlers report changes to the host through events
' keyed by EventID. Selection and hover state decide which brush fills BackgroundRect, and
' IsPastDue restores the unselected look.
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Windows.Media.Animation
Imports System.ComponentModel
Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class WPFActivityListItem

#Region "Private Members"
    Private _EventID As Integer
    Private _ContactID As Integer
    Private _Hours As Integer
    Private _EventType As Integer
    Private _Priority As Integer
    Private _Description As String
    Private _Contact As String
    Private _DueDate As Date
    Private _CreatedDate As Date
    Private _Unread As Boolean
    Private _Done As Boolean

    Private _UseReceiveDate As Boolean
    ''' <summary>
    ''' Each gradient runs at 90 degrees, so the colour changes from top to bottom, from the first
    ''' colour to white.
    ''' </summary>
    Private Priority_One As LinearGradientBrush = New LinearGradientBrush(Colors.Pink, Colors.White, 90)
    Private Hover As LinearGradientBrush = New LinearGradientBrush(Colors.LightBlue, Colors.White, 90)
    Private Priority_Normal As Brush = Brushes.White
    Private Past_Due As LinearGradientBrush = New LinearGradientBrush(Colors.Pink, Colors.White, 90)
    Private Selected As LinearGradientBrush = New LinearGradientBrush(Colors.LightSteelBlue, Colors.White, 90)
    ''' <summary>
    ''' Holds a Boolean and is read with Not and If, which relies on late-bound conversion from
    ''' Object.
    ''' </summary>
    Private IsSelected As Object = False
    Friend WithEvents Overdue_Priority_One As ColorAnimation = New ColorAnimation(Colors.White, Colors.Pink, New Duration(TimeSpan.FromSeconds(0.5)))
#End Region

#Region "Public Events"

    Public Event CompletedChanged(ByVal EventID As Integer, ByVal Completed As Boolean)
    Public Event PriorityChanged(ByVal EventID As Integer, ByVal Priority As Integer)
    Public Event UnreadChanged(ByVal EventID As Integer, ByVal Unread As Boolean)
    Public Event SelectItem(ByVal EventID As Integer)
    Public Event ItemDoubleClicked(ByVal EventID As Integer)

#End Region

#Region "Public Properties"
    Public ReadOnly Property EventID() As Integer
        Get
            Return _EventID
        End Get
    End Property
    Public ReadOnly Property ContactID() As Integer
        Get
            Return _ContactID
        End Get
    End Property
    Public ReadOnly Property DueDate() As Date
        Get
            Return _DueDate
        End Get
    End Property
	Public ReadOnly Property ReceivedDate() As Date
		Get
			Return _CreatedDate
		End Get
	End Property
    Public ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property
    Public ReadOnly Property Contact() As String
        Get
            Return _Contact
        End Get
    End Property
    Public ReadOnly Property Hours() As Integer
        Get
            Return _Hours
        End Get
    End Property
    Public ReadOnly Property EventType() As Integer
        Get
            Return _EventType
        End Get
    End Property
    ''' <summary>
    ''' The field is assigned before the event is raised, because OnUnreadChanged handles this same
    ''' event and reads _Unread to choose bold or regular text.
    ''' </summary>
    Public Property Unread() As Boolean
        Get
            Return _Unread
        End Get
        Set(ByVal value As Boolean)
            _Unread = value
            RaiseEvent UnreadChanged(EventID, value)
        End Set
    End Property
    Public Property Done() As Boolean
        Get
            Return _Done
        End Get
        Set(ByVal value As Boolean)
            _Done = value
            RaiseEvent CompletedChanged(EventID, value)
        End Set
    End Property
    ''' <summary>
    ''' Setting this always raises PriorityChanged, including when cboPriority_SelectionChanged
    ''' assigns it.
    ''' </summary>
    Public Property Priority() As Integer
        Get
            Return _Priority
        End Get
        Set(ByVal value As Integer)
            _Priority = value
            RaiseEvent PriorityChanged(EventID, value)
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        lContact.Text = "Contact"
        lDue.Text = "Due"
        lHours.Text = "Hrs"
        lTask.Text = "Description"

    End Sub

	''' <summary>
	''' Set mImage last because its assignment is wrapped so that a failure is ignored.
	''' </summary>
	Public Sub New(ByVal mid As Integer, ByVal mcontactid As Integer, ByVal mdue As Date, ByVal mcreated As Date, ByVal mdescription As String, _
	ByVal mcontact As String, ByVal mdone As Boolean, ByVal mhours As Integer, ByVal mpriority As Integer, ByVal mEventType As Integer, ByVal mImage As Windows.Media.Imaging.BitmapImage, ByVal munread As Boolean, ByVal UseReceivedDate As Boolean)

		Me.Background = Brushes.Transparent

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		_EventID = mid
		_ContactID = mcontactid
		_DueDate = mdue
		_CreatedDate = mcreated
		_Description = mdescription
		_Contact = mcontact
		_Done = mdone
		_Hours = mhours
		_Priority = mpriority
		_EventType = mEventType
		_Unread = munread
		_UseReceiveDate = UseReceivedDate

		chkDone.IsChecked = mdone
		lContact.Text = mcontact
		' UseReceivedDate chooses which date is shown here; IsPastDue checks the same date for the
		' highlight.
		If UseReceivedDate Then
			lDue.Text = GetDateString(mcreated)
		Else
			lDue.Text = GetDateString(mdue)
		End If
		lHours.Text = mhours
		' Priorities are 1-based and combo indexes are 0-based, so priority 2 selects index 1. Any
		' value below 1 selects index 3, which maps back to priority 4 through SelectedIndex + 1.
		If mpriority < 1 Then
			cboPriority.SelectedIndex = 3
		Else
			cboPriority.SelectedIndex = mpriority - 1
		End If
		IsPastDue()
		lTask.Text = mdescription

		' Applies the same bold or regular rule as OnUnreadChanged, because the fields are
		' assigned directly here and no UnreadChanged event is raised.
		If _Unread Then
			lDue.FontWeight = FontWeights.Bold
			lHours.FontWeight = FontWeights.Bold
			lTask.FontWeight = FontWeights.Bold
			cboPriority.FontWeight = FontWeights.Bold
			lContact.FontWeight = FontWeights.Bold
		Else
			lDue.FontWeight = FontWeights.Regular
			lHours.FontWeight = FontWeights.Regular
			lTask.FontWeight = FontWeights.Regular
			cboPriority.FontWeight = FontWeights.Regular
			lContact.FontWeight = FontWeights.Regular
		End If

		Try
			imgType.Source = mImage
		Catch ex As Exception

		End Try

	End Sub

#End Region


    ''' <summary>
    ''' DateDiff counts days from dte to now, so future dates give negative counts. A date 3 days
    ''' ahead gives -3, shown as "in 3 days". A date 5 days back gives "5 days ago". A date 20 days
    ''' away in either direction falls through to the short date format.
    ''' </summary>
    Private Function GetDateString(ByVal dte As Date) As String
        Dim tempDate As Long
        tempDate = DateAndTime.DateDiff(DateInterval.Day, dte, DateTime.Now)
        If (tempDate >= -14 And tempDate < 0) Then
            'In the future, but + 14 days.
            GetDateString = String.Format("in {0} days", Math.Abs(tempDate))
        ElseIf tempDate = 0 Then
            GetDateString = "Today"
        ElseIf (tempDate > 0 And tempDate <= 14) Then
            GetDateString = String.Format("{0} days ago", tempDate)
        Else
            'Either > 14 days in the past, or > 14 days in the future.
            GetDateString = dte.ToShortDateString
        End If
    End Function

    ''' <summary>
    ''' Compares only the date parts, so an item dated today is not past due. A past date puts the
    ''' pink gradient on rectHighlight. In either case BackgroundRect is reset to white, which
    ''' clears any selection or hover fill.
    ''' </summary>
    Private Sub IsPastDue()
        Dim IsPast As Boolean = False
		If _UseReceiveDate Then
			If ReceivedDate.Date >= Date.Now.Date Then
				rectHighlight.Fill = Brushes.Transparent
			Else
				rectHighlight.Fill = Past_Due
				IsPast = True
			End If
		Else
			If DueDate.Date >= Date.Now.Date Then
				rectHighlight.Fill = Brushes.Transparent
			Else
				rectHighlight.Fill = Past_Due
				IsPast = True
			End If
		End If

        BackgroundRect.Fill = Brushes.White
    End Sub

    Private Sub cboPriority_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        ' Skips the update while the combo box has no items.
        If cboPriority.Items.Count = 0 Then Exit Sub
        ' An empty selection defaults to index 2, which is priority 3.
        If cboPriority.SelectedIndex = -1 Then cboPriority.SelectedIndex = 2
        Priority = cboPriority.SelectedIndex + 1
        ' The Priority setter has already raised PriorityChanged on the line above; this raises it
        ' a second time, and only once the control is loaded.
        If Me.IsLoaded Then
            RaiseEvent PriorityChanged(EventID, Priority)
        End If
    End Sub

    ''' <summary>
    ''' The first click on an unselected row selects it, then tells the host to select it and to
    ''' mark it read. Any later click while the row is still selected raises ItemDoubleClicked
    ''' instead, until Deselect clears the flag.
    ''' </summary>
    Private Sub Grid_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

        If Not IsSelected Then
            BackgroundRect.Fill = Selected
            IsSelected = True
            RaiseEvent SelectItem(EventID)
            RaiseEvent UnreadChanged(EventID, False)

        Else
            RaiseEvent ItemDoubleClicked(EventID)
        End If

    End Sub

    ''' <summary>
    ''' Calls IsPastDue to repaint the highlight and the white background before clearing the flag,
    ''' so the row looks unselected again.
    ''' </summary>
    Public Sub Deselect()
        IsPastDue()
		IsSelected = False
    End Sub

    Private Sub SelectRect_IsMouseDirectlyOverChanged(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        ' Hover takes precedence. When the pointer leaves, the fill returns to the selected
        ' gradient or to white, depending on IsSelected.
        If e.NewValue Then
            BackgroundRect.Fill = Hover
        ElseIf IsSelected Then
            BackgroundRect.Fill = Selected
		Else
			BackgroundRect.Fill = Brushes.White
		End If
    End Sub

    ''' <summary>
    ''' Reports the new check state to the host by EventID.
    ''' </summary>
    Private Sub chkDone_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chkDone.Checked
        RaiseEvent CompletedChanged(EventID, True)
    End Sub

    Private Sub chkDone_UnChecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chkDone.Unchecked
        RaiseEvent CompletedChanged(EventID, False)
    End Sub

    ''' <summary>
    ''' Runs whenever this control raises UnreadChanged, and styles the row from the current _Unread
    ''' field rather than from the event's argument.
    ''' </summary>
    Private Sub OnUnreadChanged() Handles Me.UnreadChanged
        If _Unread Then
            lDue.FontWeight = FontWeights.Bold
            lHours.FontWeight = FontWeights.Bold
            lTask.FontWeight = FontWeights.Bold
            cboPriority.FontWeight = FontWeights.Bold
            lContact.FontWeight = FontWeights.Bold
        Else
            lDue.FontWeight = FontWeights.Regular
            lHours.FontWeight = FontWeights.Regular
            lTask.FontWeight = FontWeights.Regular
            cboPriority.FontWeight = FontWeights.Regular
            lContact.FontWeight = FontWeights.Regular
        End If
    End Sub
End Class
