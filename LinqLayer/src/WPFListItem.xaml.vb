' A WPF list row that shows a name and up to five detail lines, and reports user actions to its
' container through events that carry its ItemID. The detailed constructor moves non-empty detail
' lines up into the first free slots and starts the row in a compact state: 18 high, details
' collapsed, border hidden. Selection goes through IsSelected, which calls Select or Deselect to
' raise SelectItem or UnSelectItem. A right-click raises the same SelectItem event directly. Clone
' rebuilds a row through the same constructor and then copies the visual state over it.
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media

Partial Public Class WPFListItem

    ''' <summary>
    ''' Every event passes ItemID, so a container that handles many rows can tell which row raised
    ''' it.
    ''' </summary>
    Public Event RemoveItem(ByVal id As Int32)
    Public Event SelectItem(ByVal id As Int32)
    Public Event UnSelectItem(ByVal id As Int32)
    Public Event MouseHover(ByVal id As Int32, ByVal IsHovering As Boolean)
    Public Event RightMouseButtonUp(ByVal id As Int32)

    Public bordercolor = Colors.Black
    Public BackShadow = Color.FromRgb(31, 71, 127)
    Public OriginalIndex = 0
    Private _IsSelected = False

    ''' <summary>
    ''' The setter raises an event on every assignment, even when the value does not change.
    ''' </summary>
    Public Property IsSelected() As Boolean
        Get
            Return _IsSelected
        End Get
        Set(ByVal value As Boolean)
            _IsSelected = value
            If (value) Then Me.Select() Else Me.Deselect()
        End Set
    End Property

    Private HitSucceeded = False


    Private _itemID As Int32
    ''' <summary>
    ''' Only the detailed constructor sets this, so a row made with the parameterless constructor
    ''' reports 0.
    ''' </summary>
    Public ReadOnly Property ItemID() As Int32
        Get
            Return _itemID
        End Get
    End Property

    Public Property ContactType() As Int32
        Get
            Return _ContactType
        End Get
        Set(ByVal value As Int32)
            _ContactType = value
        End Set
    End Property
    Private _ContactType As Int32 = 1
    ''' <summary>
    ''' Clears only the name and the first two lines; the other lines and the compact styling stay
    ''' as the XAML defines them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.

        InitializeComponent()
        lName.Text = ""
        lLine1.Text = ""
        lLine2.Text = ""
    End Sub

    Public Sub New(ByVal id As Int32, ByVal sName As String, ByVal sLine1 As String, ByVal sLine2 As String, ByVal sLine3 As String, ByVal sLine4 As String, ByVal sLine5 As String)

        ' This call is required by the designer.

        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _itemID = id

        lLine1.Text = ""
        lLine2.Text = ""
        lLine3.Text = ""
        lLine4.Text = ""
        lLine5.Text = ""

        lName.Text = sName
        lLine1.Text = sLine1

        ' Each later input goes into the first empty slot, so empty inputs leave no gaps. For
        ' example, with sLine1 "", sLine2 "A", sLine3 "" and sLine4 "B", A lands in lLine1, the
        ' empty sLine3 goes into lLine2, and B then fills lLine2, giving A, B.
        If lLine1.Text = "" Then
            lLine1.Text = sLine2
            lLine2.Text = ""
        Else
            lLine2.Text = sLine2
        End If
        If lLine1.Text = "" Then
            lLine1.Text = sLine3
        ElseIf lLine2.Text = "" Then
            lLine2.Text = sLine3
        Else
            lLine3.Text = sLine3
        End If

        If lLine1.Text = "" Then
            lLine1.Text = sLine4
        ElseIf lLine2.Text = "" Then
            lLine2.Text = sLine4
        ElseIf lLine3.Text = "" Then
            lLine3.Text = sLine4
        Else
            lLine4.Text = sLine4
        End If

        If lLine1.Text = "" Then
            lLine1.Text = sLine5
        ElseIf lLine2.Text = "" Then
            lLine2.Text = sLine5
        ElseIf lLine3.Text = "" Then
            lLine3.Text = sLine5
        ElseIf lLine4.Text = "" Then
            lLine4.Text = sLine5
        Else
            lLine5.Text = sLine5
        End If
        ' Compact initial state: the name is shown in normal black text and the detail lines are
        ' collapsed, so text filled in above stays hidden until other code shows it.
        Me.Height = 18
        lName.FontWeight = FontWeights.Normal
        mBorder.Visibility = Visibility.Hidden
        lName.Foreground = Brushes.Black
        lLine1.Foreground = Brushes.Black
        lLine2.Foreground = Brushes.Black
        lLine3.Foreground = Brushes.Black
        lLine4.Foreground = Brushes.Black
        lLine5.Foreground = Brushes.Black
        lLine1.Visibility = Visibility.Collapsed
        lLine2.Visibility = Visibility.Collapsed
        lLine3.Visibility = Visibility.Collapsed
        lLine4.Visibility = Visibility.Collapsed
        lLine5.Visibility = Visibility.Collapsed
        rectBack.Fill = Brushes.Transparent
        ' The cast returns Nothing when the resource is not found, and the check guards against
        ' that.
        Dim d = CType(Me.Resources("NameDropShadow"), Effects.DropShadowEffect)
        If d IsNot Nothing Then
            d.Opacity = 0
        End If


    End Sub



    ''' <summary>
    ''' The setter has already stored the new state, so this only notifies listeners.
    ''' </summary>
    Private Sub Deselect()

        RaiseEvent UnSelectItem(Me.ItemID)
    End Sub

    Private Sub [Select]()
        _IsSelected = True
        RaiseEvent SelectItem(Me.ItemID)
    End Sub

    ''' <summary>
    ''' NewValue holds the new Boolean value of the property that changed, which is True while the
    ''' pointer is over the row.
    ''' </summary>
    Private Sub OnMouseOver(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        'If a user is hovering over a control then its New Value will be True.
        'Justing raising the Event for Mouse hover for all controls
        RaiseEvent MouseHover(Me.ItemID, CBool(e.NewValue))

    End Sub

    Public Function Clone() As WPFListItem
        ' Running the constructor on text that is already compacted keeps the line order the same,
        ' and it also resets the styling. The assignments after it overwrite that styling with
        ' this row's appearance.
        Dim newItem = New WPFListItem(Me.ItemID, Me.lName.Text, Me.lLine1.Text, Me.lLine2.Text, Me.lLine3.Text, Me.lLine4.Text, Me.lLine5.Text)
        newItem.rectHover = Me.rectHover
        ' The new row has no handlers attached yet, so the event this raises reaches no listener.
        newItem.IsSelected = Me.IsSelected
        newItem.OriginalIndex = Me.OriginalIndex
        newItem.rectBack.Fill = Me.rectBack.Fill
        newItem.lName.Foreground = Me.lName.Foreground
        newItem.lName.FontWeight = Me.lName.FontWeight
        newItem.lName.BitmapEffect = Me.lName.BitmapEffect
        newItem.lLine1.Foreground = Me.lLine1.Foreground
        newItem.lLine1.FontWeight = Me.lLine1.FontWeight
        newItem.lLine1.BitmapEffect = Me.lLine1.BitmapEffect
        newItem.lLine1.Visibility = Me.lLine1.Visibility
        newItem.lLine2.Foreground = Me.lLine2.Foreground
        newItem.lLine2.FontWeight = Me.lLine2.FontWeight
        newItem.lLine2.BitmapEffect = Me.lLine2.BitmapEffect
        newItem.lLine2.Visibility = Me.lLine2.Visibility
        newItem.lLine3.Foreground = Me.lLine3.Foreground
        newItem.lLine3.FontWeight = Me.lLine3.FontWeight
        newItem.lLine3.BitmapEffect = Me.lLine3.BitmapEffect
        newItem.lLine3.Visibility = Me.lLine3.Visibility
        newItem.lLine4.Foreground = Me.lLine4.Foreground
        newItem.lLine4.FontWeight = Me.lLine4.FontWeight
        newItem.lLine4.BitmapEffect = Me.lLine4.BitmapEffect
        newItem.lLine4.Visibility = Me.lLine4.Visibility
        newItem.lLine5.Foreground = Me.lLine5.Foreground
        newItem.lLine5.FontWeight = Me.lLine5.FontWeight
        newItem.lLine5.BitmapEffect = Me.lLine5.BitmapEffect
        newItem.lLine5.Visibility = Me.lLine5.Visibility
        newItem.mBorder.Visibility = Me.mBorder.Visibility
        newItem.Height = Me.Height
        newItem.Width = Me.Width
        newItem.cIcon.Source = Me.cIcon.Source
        Return newItem
    End Function

    ''' <summary>
    ''' Marks the row selected without going through the setter, then raises SelectItem before
    ''' RightMouseButtonUp, so handlers see the selection before the right-click.
    ''' </summary>
    Private Sub rectHover_MouseRightButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        _IsSelected = True
        RaiseEvent SelectItem(Me.ItemID)
        RaiseEvent RightMouseButtonUp(Me.ItemID)
    End Sub

End Class
