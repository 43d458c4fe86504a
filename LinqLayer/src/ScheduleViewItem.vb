' A schedule item control that places itself on a canvas at one pixel per minute from midnight,
' and that the user moves or resizes by dragging. Mouse handlers on the drag and size handles
' change Start or Duration. Each setter raises a private event, whose handler repositions the
' control through SetLocation and raises the matching public change event. IsDragging, DragStart
' and DragStyle are shared between the button-down, move and button-up handlers, so a move only
' acts after a button-down has set the flag.
Imports System.Windows.Controls
Imports System.Windows.Media
Partial Public Class ScheduleViewItem

	Public Event ItemDragDropBegin(ByRef Item As ScheduleViewItem)
	Public Event ItemDragging(ByRef Item As ScheduleViewItem)
	Public Event ItemDragDropComplete(ByRef Item As ScheduleViewItem)
	Public Event ItemMouseOver(ByRef Item As ScheduleViewItem)
	Public Event ItemClick(ByRef Item As ScheduleViewItem)
	Public Event ItemDoubleClick(ByRef Item As ScheduleViewItem)
	Public Event ItemResizeBegin(ByRef Item As ScheduleViewItem)
	Public Event ItemResizing(ByRef Item As ScheduleViewItem)
	Public Event ItemResizeComplete(ByRef Item As ScheduleViewItem)
	Public Event ItemRightClick(ByRef Item As ScheduleViewItem)
	Public Event StartTimeChanged(ByRef Item As ScheduleViewItem)
	Public Event DurationChanged(ByRef Item As ScheduleViewItem)
	Private Event MyDurationChanged(ByVal NewValue As Integer, ByVal OldValue As Integer)
	Private Event mStartTimeChanged(ByVal NewValue As System.DateTime, ByVal OldValue As System.DateTime)
	Private _Start As Date
	Private _ScheduleID As Integer = 0
	Private _Duration As Integer = 0
	''' <summary>
	''' Set on button-down, read on mouse move and cleared on button-up. DragStart is a Y position
	''' measured relative to this control.
	''' </summary>
	Private IsDragging = False
	Private DragStart = 0
	Private DragStyle As DragType
	Private Enum DragType
		Resize
		ReSchedule
	End Enum

	Public Sub New()
		Me.InitializeComponent()
	End Sub

	Public Property Start As System.DateTime
		Get
			Return _Start
		End Get
		Set(ByVal value As System.DateTime)
			Dim OldValue As System.DateTime = _Start
			_Start = value
			' Raised even when the value is unchanged, so every assignment repositions the
			' control.
			RaiseEvent mStartTimeChanged(value, OldValue)
		End Set
	End Property

	Public Property ScheduleID As Integer
		Get
			Return _ScheduleID
		End Get
		Set(ByVal value As Integer)
			_ScheduleID = value
		End Set
	End Property

	Public Property Duration As Integer
		Get
			Return _Duration
		End Get
		Set(ByVal value As Integer)
			Dim OldValue As Integer = _Duration
			_Duration = value
			RaiseEvent MyDurationChanged(value, OldValue)
		End Set
	End Property

	Public Property DisplayAs As String
		Get
			Return tbDisplayAs.Text
		End Get
		Set(ByVal value As String)
			tbDisplayAs.Text = value
		End Set
	End Property

	Public Property BackColor As System.Windows.Media.SolidColorBrush
		Get
			Try
				' TryCast gives Nothing, not White, when the background is another brush type. The
				' fallback only applies when an exception is thrown.
				Return TryCast(ItemBorder.Background, System.Windows.Media.SolidColorBrush)
			Catch
				Return System.Windows.Media.Brushes.White
			End Try
		End Get
		Set(ByVal value As System.Windows.Media.SolidColorBrush)
			ItemBorder.Background = value
		End Set
	End Property


	Private Sub ItemClicked()
		RaiseEvent ItemClick(Me)
	End Sub

	Private Sub RectDrag_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
		IsDragging = True
		DragStyle = DragType.ReSchedule
		DragStart = System.Windows.Input.Mouse.GetPosition(Me).Y
	End Sub

	Private Sub RectDrag_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles RectDrag.MouseLeftButtonUp
		IsDragging = False
		RaiseEvent ItemDragDropComplete(Me)
	End Sub

	Private Sub tbDisplayAs_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
		' Ends the drag without raising any completion event.
		IsDragging = False
	End Sub

	Private Sub RectDrag_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
		If IsDragging Then
			Dim Diff
			' The pointer is measured relative to this item. Once the item has moved by Diff, the
			' same pointer reads Diff closer to DragStart, so in the reschedule case DragStart
			' stays fixed as the grab point.
			Diff = System.Windows.Input.Mouse.GetPosition(Me).Y - DragStart
			If DragStyle = DragType.ReSchedule Then
				Me.Start = Me.Start.AddMinutes(Diff)
			Else
				' Clamped at zero: a Duration of 30 with a Diff of -45 gives 0, not -15. The top
				' does not move, so DragStart is reset to make the next Diff incremental.
				Me.Duration = Math.Max(0, CInt(Me.Duration + Diff))
				DragStart = System.Windows.Input.Mouse.GetPosition(Me).Y
			End If
			SetLocation()
		End If
	End Sub

	Private Sub SetLocation()
		Try
			Dim Pnl As Canvas = TryCast(Me.Parent, Canvas)
			' One pixel per minute from midnight: a start of 9:30 gives a top of 570. Only the
			' time of day is used, so the date is ignored.
			Canvas.SetTop(Me, Me.Start.Hour * 60 + Me.Start.Minute)
			Canvas.SetLeft(Me, 90)
			' Height equals Duration in pixels, which keeps the same one-pixel-per-minute scale as
			' the top.
			Me.Height = Me.Duration
		Catch
		End Try
	End Sub

	Private Sub rectSize_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
		If IsDragging Then
			Dim Diff
			Diff = System.Windows.Input.Mouse.GetPosition(Me).Y - DragStart
			' Same incremental resize as the resize case of RectDrag_MouseMove.
			Me.Duration = Math.Max(0, CInt(Me.Duration + Diff))
			DragStart = System.Windows.Input.Mouse.GetPosition(Me).Y
			SetLocation()
		End If
	End Sub

	Private Sub rectSize_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
		IsDragging = True
		DragStyle = DragType.Resize
		DragStart = System.Windows.Input.Mouse.GetPosition(Me).Y
	End Sub

	Private Sub rectSize_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
		' Listeners see IsDragging still set while they handle the completion.
		RaiseEvent ItemResizeComplete(Me)
		IsDragging = False
	End Sub
	Private Sub OnStartTimeChanged(ByVal NewValue As System.DateTime, ByVal OldValue As System.DateTime) Handles Me.mStartTimeChanged
		' Listeners run before the control is repositioned, while OnDurationChanged repositions
		' first.
		RaiseEvent StartTimeChanged(Me)
		SetLocation()
	End Sub

	Private Sub OnDurationChanged(ByVal NewValue As Integer, ByVal OldValue As Integer) Handles Me.MyDurationChanged
		SetLocation()
		RaiseEvent DurationChanged(Me)
	End Sub

	Private Sub rectSize_IsMouseDirectlyOverChanged(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
		' The handle is fully opaque only while the pointer is directly over it, and half
		' transparent otherwise.
		If CBool(e.NewValue) Then
			Me.rectSize.Opacity = 1.0
		Else
			Me.rectSize.Opacity = 0.5
		End If
	End Sub


	Private Sub RectDrag_IsMouseDirectlyOverChanged(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
		If CBool(e.NewValue) Then
			Me.RectDrag.Opacity = 1.0
		Else
			Me.RectDrag.Opacity = 0.5
		End If
	End Sub

End Class
