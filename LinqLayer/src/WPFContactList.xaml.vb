' Shows a scrollable list of contacts as WPFListItem rows. The rows are loaded from
' ContactNameManager, sorted by Name, and kept in the same order in both StackPanel1 and the Items
' list. Selecting a row expands it to show its extra lines, recolors it, records it in
' _CurrentItem and _CurrentValue, and raises SelectedValueChanged. Contact-type icons are applied
' afterwards by a background thread, which routes each assignment through the dispatcher.
' Filtering copies matching rows into SearchStack, which is shown in place of the main scroller.
' Scrolling pins a copy of the selected row to the top or bottom of mGrid while the real row is
' out of view.
Option Explicit On
Option Infer On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Partial Public Class WPFContactList
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Delegate types for calling methods on the control's dispatcher from a worker thread. Each
    ''' delegate's signature must match the method wrapped in it; for example, BeginGetStackCount
    ''' wraps GetStackCount and returns the child count as an Integer.
    ''' </summary>
    Private Delegate Function BeginGetCurrentValue() As Integer
    Private Delegate Function BeginGetStackCount() As Integer
    Private Delegate Function BeginGetCompanyOrSuperUser(ByVal EmpID As Integer) As Integer
    Private Delegate Function BeginGetEmployeeID() As Integer
    Private Delegate Function BeginGetStackChildren() As UIElementCollection
    Private Delegate Sub BeginSelectItem(ByRef item As WPFListItem)
    Private Delegate Sub BeginUnSelectItem(ByRef item As WPFListItem)
    ''' <summary>
    ''' ItemID of the selected contact, where 0 means nothing has been chosen yet.
    ''' CreateAndAddToStack relies on this: with 0, the first row added gets selected, and
    ''' SelectItem then replaces the 0 with that row's ID.
    ''' </summary>
    Private _CurrentValue As Integer = 0
    Private Delegate Function BeginCreateNewItem(ByVal id As Integer, _
                ByVal Line1 As String, ByVal Line2 As String, _
                ByVal Line3 As String, ByVal Line4 As String, _
                ByVal Line5 As String, ByVal Line6 As String) As WPFListItem
    Private Delegate Function BeginCreateListItemA(ByVal ContactID As Integer, _
                    ByVal ContactType As Integer, ByVal i As Integer, ByVal Line1 As String, ByVal Line2 As String, _
                    ByVal Line3 As String, ByVal Line4 As String, _
                    ByVal Line5 As String, ByVal Line6 As String) As WPFListItem
    ''' <summary>
    ''' The row that is currently selected, or Nothing before any selection.
    ''' ScrollViewer1_ScrollChanged, GetClone, GetNextItem and GetPreviousItem all read it.
    ''' </summary>
    Private _CurrentItem As WPFListItem
    ''' <summary>
    ''' Backing list for Items, holding main-list rows in the order they were added; each row's
    ''' OriginalIndex is its zero-based position here at the moment it was added.
    ''' </summary>
    Private _ItemList As New List(Of WPFListItem)
    Private _ImagePath As String
    Private ScrollPosition As Integer = 0
    ''' <summary>
    ''' Lets Filter show its still-loading message no more than once.
    ''' </summary>
    Private DisplayedLoadingMessage = False
    Private selectedImage As System.Windows.Media.ImageSource
    Private hoverImage As System.Windows.Media.ImageSource
    ''' <summary>
    ''' One icon per contact type, converted from resources in the Loaded handler; GetIcons and
    ''' AddContact pick among them by ContactType.
    ''' </summary>
    Private clientIcon As System.Windows.Media.ImageSource
    Private prospectIcon As System.Windows.Media.ImageSource
    Private privateIcon As System.Windows.Media.ImageSource
    Private vendorIcon As System.Windows.Media.ImageSource
    Private legalpartyIcon As System.Windows.Media.ImageSource
    Private studentIcon As System.Windows.Media.ImageSource
    Private professionalIcon As System.Windows.Media.ImageSource
    Private otherIcon As System.Windows.Media.ImageSource
    Private Delegate Sub AddToItemsDelegate(ByRef Item As WPFListItem)
    Private Delegate Sub AddListItemDelegate(ByRef Item As WPFListItem)
    Private Delegate Sub BeginAddToStackPanel(ByRef item As WPFListItem, ByVal contactType As Integer)
    Private Delegate Sub BeginAddHandlers(ByRef item As WPFListItem)
    Private Delegate Sub BeginClearItems()
    Private Delegate Sub BeginIconThread()
    Private Delegate Sub BeginResizeItem(ByRef item As WPFListItem, ByVal width As Double)
    Private Delegate Sub BeginClearStackItems()
    Private Delegate Sub BeginPopulateList()
    Private Delegate Sub BeginCreateAndAddToStack(ByVal c As ContactName, ByVal i As Integer)
    Private Delegate Sub SetIconDelegate(ByRef Item As WPFListItem, ByRef Icon As System.Windows.Media.ImageSource)
    Private Delegate Function CreateListItemDelegate(ByVal ContactID As Integer, ByVal Line1 As String, ByVal Line2 As String, _
                             ByVal Line3 As String, ByVal Line4 As String, ByVal Line5 As String, _
                             ByVal Line6 As String) As WPFListItem
    Private Delegate Sub SelectItemDelegate(ByRef Item As WPFListItem)
    Private Delegate Sub UnselectItemDelegate(ByRef Item As WPFListItem)
    Private Delegate Function GetStackWidthDelegate() As Double
    Private Delegate Sub ClearStackChildrenDelegate()
    Private Delegate Sub GetIconsDelegate()
    ''' <summary>
    ''' Fixed width given to each loaded row and to the pinned copy of the selected row, so the two
    ''' line up.
    ''' </summary>
    Private ItemWidth As Double = 175
    ''' <summary>
    ''' The selected-row copy currently pinned in mGrid, whether it is anchored to the top or to the
    ''' bottom; it is removed before a new one is added, so mGrid holds at most one.
    ''' </summary>
    Private TopItem As WPFListItem
    Private BottomItem As WPFListItem
    ''' <summary>
    ''' IconThread runs GetIcons; it is aborted on unload, by AbortImageLoad, and before a new icon
    ''' pass starts.
    ''' </summary>
    Private IconThread As System.Threading.Thread
    Private PopulateThread As System.Threading.Thread
    Private ResizeThread As System.Threading.Thread

    Private Event ItemListChanged()
    ''' <summary>
    ''' Carries the ItemID of a newly selected row; raised by SelectItemDelegateHandler and
    ''' GoToContact.
    ''' </summary>
    Public Event SelectedValueChanged(ByVal ID As Integer)
    Public Event ItemRightMouseButtonUp(ByVal ItemID As Integer)

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Public Properties"
    ''' <summary>
    ''' Replacing the list raises ItemListChanged but leaves the rows already in StackPanel1 as they
    ''' are.
    ''' </summary>
    Public Property Items() As List(Of WPFListItem)
        Get
            Return _ItemList
        End Get
        Set(ByVal value As List(Of WPFListItem))
            _ItemList = value
            RaiseEvent ItemListChanged()
        End Set
    End Property

    Public Property ImagesPath() As String
        Get
            Return _ImagePath
        End Get
        Set(ByVal value As String)
            _ImagePath = value
            ' An empty path also clears selectedImage; any other value is only stored.
            If value = "" Then
                selectedImage = Nothing
            Else
                Try

                Catch ex As Exception

                End Try
            End If

        End Set
    End Property
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Converts each bitmap resource to an ImageSource once per load. The icons must be set here
    ''' before GetIcons or AddContact read them, otherwise those methods assign Nothing as the icon.
    ''' The elapsed time is logged as minutes and zero-padded seconds, for example "0:03".
    ''' </summary>
    Private Sub WPFContactList_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim startTime = DateTime.Now
        InitializeComponent()

        selectedImage = Utility.GetBitmapImageFromBitmap(My.Resources.ContactListBack_2)
        hoverImage = Utility.GetBitmapImageFromBitmap(My.Resources.ContactListBackHover)
        clientIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_gray)
        privateIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_red)
        prospectIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_blue)
        vendorIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_green)
        legalpartyIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_pink)
        studentIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_yellow)
        professionalIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_lightgeen)
        otherIcon = Utility.GetBitmapImageFromBitmap(My.Resources.cIcon_lightblue)

        Dim endTime = DateTime.Now
        Dim ts = endTime.Subtract(startTime)
        Console.Out.WriteLine(String.Format("WPFContactList Load : {0}:{1}", ts.Minutes, ts.Seconds.ToString("00")))
    End Sub

    ''' <summary>
    ''' Stops a running icon pass so it no longer invokes work on a control that has left the tree.
    ''' </summary>
    Private Sub WPFContactList_Unloaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Me.Unloaded
        If Not IconThread Is Nothing Then
            If IconThread.IsAlive Then IconThread.Abort()
        End If
    End Sub

    ''' <summary>
    ''' Pins a selected-styled copy of the current row whenever the real row scrolls out of view.
    ''' The row's position is estimated as its index times 18, which is the height every unselected
    ''' row is collapsed to. For example, index 10 with VerticalOffset 250 gives 180 - 250 = -70, so
    ''' the copy is anchored at the top. Index 40 with height 73, offset 0 and a 300-high viewport
    ''' gives 720 + 73 = 793, which is more than 300, so the copy is anchored at the bottom.
    ''' </summary>
    Private Sub ScrollViewer1_ScrollChanged(sender As System.Object, e As System.Windows.Controls.ScrollChangedEventArgs)
        If _CurrentItem Is Nothing Then Exit Sub
        ScrollPosition += e.VerticalChange
        ' The copy is built on every scroll event, even when the row turns out to be in view and
        ' the copy is discarded.
        Dim p As WPFListItem = GetClone()
        Dim StackPanelTop As Double = GetTopLocation(_CurrentItem)
        Dim ViewerBottom As Double = ScrollViewer1.VerticalOffset + ScrollViewer1.ActualHeight
        Dim ChildPosition As Integer = StackPanel1.Children.IndexOf(_CurrentItem)
        If StackPanelTop < 0 Then
            'item above top
            If Not TopItem Is Nothing Then
                ' The old copy is always removed first, so mGrid holds at most one pinned copy at
                ' a time.
                Try
                    mGrid.Children.Remove(TopItem)
                Catch ex As Exception

                End Try
                TopItem = Nothing
            End If
            ' Fixing both min and max width to ItemWidth keeps the copy from stretching across
            ' mGrid.
            p.MaxWidth = ItemWidth
            p.MinWidth = ItemWidth
            p.HorizontalAlignment = Windows.HorizontalAlignment.Left
            p.VerticalAlignment = Windows.VerticalAlignment.Top
            TopItem = p
            mGrid.Children.Add(TopItem)
        ElseIf ChildPosition * 18 + _CurrentItem.ActualHeight > ViewerBottom Then
            'item below bottom
            If Not TopItem Is Nothing Then
                Try
                    mGrid.Children.Remove(TopItem)
                Catch ex As Exception

                End Try
                TopItem = Nothing
            End If
            p.MaxWidth = ItemWidth
            p.MinWidth = ItemWidth
            p.HorizontalAlignment = Windows.HorizontalAlignment.Left
            p.VerticalAlignment = Windows.VerticalAlignment.Bottom
            TopItem = p
            mGrid.Children.Add(TopItem)
        Else
            'item within bounds
            If Not TopItem Is Nothing Then
                Try
                    mGrid.Children.Remove(TopItem)
                Catch ex As Exception

                End Try
                TopItem = Nothing
            End If

        End If
    End Sub
#End Region

#Region "WPFContactList Events"
    Private Sub OnItemListChanged()

    End Sub

    ''' <summary>
    ''' Handles SelectItem from both main rows and search copies. It looks the id up in Items, and
    ''' the last row with that id wins. It removes the pinned copy, calls Filter("") to hide
    ''' SearchStack and bring back the main scroller, then selects the original row. Clicking a
    ''' search result therefore returns to the full list with the matching row selected. If no row
    ''' has the id, nothing changes.
    ''' </summary>
    Private Sub OnSelectItem(ByVal id As Integer)
        Dim selectedItem As WPFListItem = Nothing
        For Each item As WPFListItem In Items
            If item.ItemID = id Then
                selectedItem = item
            End If
        Next
        If selectedItem Is Nothing Then Exit Sub

        Try
            mGrid.Children.Remove(TopItem)
        Catch ex As Exception

        End Try
        Filter("")
        SelectItem(selectedItem)
    End Sub
    ''' <summary>
    ''' Looks up the row with this id in Items and collapses it through UnselectItem; if no row has
    ''' the id, nothing happens.
    ''' </summary>
    Private Sub OnUnSelectItem(ByVal id As Integer)
        Dim unselecteditem As WPFListItem
        For Each item As WPFListItem In Items
            If item.ItemID = id Then
                unselecteditem = item
                _CurrentValue = id
            End If
        Next
        If unselecteditem Is Nothing Then Exit Sub
        UnselectItem(unselecteditem)
    End Sub

    ''' <summary>
    ''' Restyles a main-list row on hover. An unselected row being hovered gets a bold name and the
    ''' hover gradient but stays collapsed. An unselected row losing the hover goes back to the
    ''' 18-high black layout. A selected row has its expanded layout applied again, whether or not
    ''' it is hovered.
    ''' </summary>
    Private Sub OnItemMouseHover(ByVal id As Integer, ByVal IsHovering As Boolean)
        Dim item As WPFListItem
        For Each temp As WPFListItem In Items
            If temp.ItemID = id Then
                item = temp
                Exit For
            End If
        Next
        If item Is Nothing Then Exit Sub
        If Not item.IsSelected Then
            If IsHovering Then
                item.lName.FontWeight = FontWeights.Bold
                item.rectBack.Fill = Utility.ListItemHoverGradient
                item.mBorder.Visibility = Visibility.Hidden
                item.InvalidateVisual()
            Else
                item.Height = 18
                item.lName.FontWeight = FontWeights.Normal
                item.lName.Foreground = Brushes.Black
                item.lLine1.Foreground = Brushes.Black
                item.lLine2.Foreground = Brushes.Black
                item.lLine3.Foreground = Brushes.Black
                item.lLine4.Foreground = Brushes.Black
                item.lLine5.Foreground = Brushes.Black
                item.lLine1.Visibility = Visibility.Collapsed
                item.lLine2.Visibility = Visibility.Collapsed
                item.lLine3.Visibility = Visibility.Collapsed
                item.lLine4.Visibility = Visibility.Collapsed
                item.lLine5.Visibility = Visibility.Collapsed
                item.rectBack.Fill = Brushes.Transparent
                item.mBorder.Visibility = Visibility.Hidden
                item.InvalidateVisual()
            End If
        Else
            item.lName.FontWeight = FontWeights.Bold
            item.lLine1.Visibility = Visibility.Visible
            item.lLine2.Visibility = Visibility.Visible
            item.lLine3.Visibility = Visibility.Visible
            item.lLine4.Visibility = Visibility.Visible
            item.lLine5.Visibility = Visibility.Visible
            item.Height = Double.NaN
            If item.lLine5.Text = "" Then
                item.Height = 73
            End If
            If item.lLine4.Text = "" Then
                item.Height = 61
            End If
            If item.lLine3.Text = "" Then
                item.Height = 49
            End If
            If item.lLine2.Text = "" Then
                item.Height = 37
            End If
            item.rectBack.Fill = Utility.ListItemSelectedBackGradient
            item.mBorder.Visibility = Visibility.Hidden
            item.InvalidateVisual()
        End If
    End Sub

    ''' <summary>
    ''' Re-raises a row's right-click as this control's public event, passing the row's ItemID.
    ''' </summary>
    Private Sub OnItemRightMouseButtonUp(ByVal ItemID As Integer)
        RaiseEvent ItemRightMouseButtonUp(ItemID)
    End Sub

    ''' <summary>
    ''' Same three hover cases as OnItemMouseHover, but it searches the copies in SearchStack
    ''' instead of Items. The children are read as Object, so ItemID is resolved by late binding.
    ''' Any change to the styling here should be matched in OnItemMouseHover.
    ''' </summary>
    Private Sub OnSearchItemMouseHover(ByVal id As Integer, ByVal IsHovering As Boolean)
        Dim item As WPFListItem
        For Each temp As Object In SearchStack.Children
            If temp.ItemID = id Then
                item = temp
                Exit For
            End If
        Next
        If item Is Nothing Then Exit Sub
        If Not item.IsSelected Then
            If IsHovering Then
                item.lName.FontWeight = FontWeights.Bold
                item.rectBack.Fill = Utility.ListItemHoverGradient
                item.mBorder.Visibility = Visibility.Hidden
                item.InvalidateVisual()
            Else
                item.Height = 18
                item.lName.FontWeight = FontWeights.Normal
                item.lName.Foreground = Brushes.Black
                item.lLine1.Foreground = Brushes.Black
                item.lLine2.Foreground = Brushes.Black
                item.lLine3.Foreground = Brushes.Black
                item.lLine4.Foreground = Brushes.Black
                item.lLine5.Foreground = Brushes.Black
                item.lLine1.Visibility = Visibility.Collapsed
                item.lLine2.Visibility = Visibility.Collapsed
                item.lLine3.Visibility = Visibility.Collapsed
                item.lLine4.Visibility = Visibility.Collapsed
                item.lLine5.Visibility = Visibility.Collapsed
                item.rectBack.Fill = Brushes.Transparent
                item.mBorder.Visibility = Visibility.Hidden
                item.InvalidateVisual()
            End If
        Else
            item.lName.FontWeight = FontWeights.Bold
            item.lLine1.Visibility = Visibility.Visible
            item.lLine2.Visibility = Visibility.Visible
            item.lLine3.Visibility = Visibility.Visible
            item.lLine4.Visibility = Visibility.Visible
            item.lLine5.Visibility = Visibility.Visible
            item.Height = Double.NaN
            If item.lLine5.Text = "" Then
                item.Height = 73
            End If
            If item.lLine4.Text = "" Then
                item.Height = 61
            End If
            If item.lLine3.Text = "" Then
                item.Height = 49
            End If
            If item.lLine2.Text = "" Then
                item.Height = 37
            End If
            item.rectBack.Fill = Utility.ListItemSelectedBackGradient
            item.mBorder.Visibility = Visibility.Hidden
            item.InvalidateVisual()
        End If
    End Sub
#End Region

#Region "Retrieve Data"
    ''' <summary>
    ''' Worker-thread form of PopulateList. Every read or change of UI state goes through
    ''' Dispatcher.Invoke, which blocks until the UI thread has run the call. The 2 ms sleep after
    ''' each row gives the UI thread time to handle input while rows arrive. Any exception is
    ''' swallowed, leaving whatever rows were added so far.
    ''' </summary>
    Private Sub PopulateList_Async()
        Try
            If Dispatcher.Invoke(New BeginGetStackCount(AddressOf GetStackCount)) > 0 Then
                Dispatcher.Invoke(New BeginClearStackItems(AddressOf ClearStackItems))
            End If
            Dispatcher.Invoke(New BeginClearItems(AddressOf ClearItems))
            ' The employee ID is fetched on the UI thread and placed in args, because
            ' Dispatcher.Invoke passes parameters to the target method as an Object array.
            Dim args() As Object = {Dispatcher.Invoke(New BeginGetEmployeeID(AddressOf Utility.GetEmployeeID))}
            Dim superUser As Integer = Dispatcher.Invoke(New BeginGetCompanyOrSuperUser(AddressOf GetCompanyOrSuperUser), args)
            Dim count As Integer = 0
            Dim st As DateTime = DateTime.Now

            Using cnm = New ContactNameManager(True, superUser)
                Dim ContactList = From c In cnm Order By c.Name
                For Each c In ContactList
                    count += 1
                    ' args is rebuilt for each row as the contact plus its 1-based position in the
                    ' sorted query.
                    args = {c, count}
                    Dispatcher.Invoke(New BeginCreateAndAddToStack(AddressOf CreateAndAddToStack), args)
                    System.Threading.Thread.Sleep(2)

                Next
            End Using
            Dim et As TimeSpan = DateTime.Now.Subtract(st)
            ' The icon pass starts only after the loop, because GetIcons walks Items and should
            ' find every row already in it.
            Dispatcher.Invoke(New BeginIconThread(AddressOf StartIconThread))

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds one row from a ContactName. The full name is the trimmed first and last name, with ",
    ''' Title" appended only when that name is not empty. The phone gets " x" plus the extension
    ''' only when the phone is not empty, for example "555-0100" with "12" becomes "555-0100 x12".
    ''' The manager lines get their "BillMgr: " or "AcctMgr: " prefix only when the staff lookup
    ''' returns text.
    ''' </summary>
    Private Sub CreateAndAddToStack(ByVal c As ContactName, ByVal i As Integer)
        Dim tempFullName As String = Trim(c.FirstName & " " & c.LastName)
        If tempFullName <> "" And c.Title <> "" Then
            tempFullName &= ", " & c.Title
        End If
        Dim tempMainPhone As String = Trim(c.MainPhone)
        If tempMainPhone <> "" And c.MainExtension <> "" Then
            tempMainPhone &= " x" & c.MainExtension
        End If
        Dim tempBillMgr As String = Utility.GetStaffFirstInitialLastName(c.BillingManager)
        If tempBillMgr <> "" Then
            tempBillMgr = "BillMgr: " & tempBillMgr
        End If
        Dim tempAcctMgr As String = Utility.GetStaffFirstInitialLastName(c.AssignedEmpID)
        If tempAcctMgr <> "" Then
            tempAcctMgr = "AcctMgr: " & tempAcctMgr
        End If
        Dim itemID As Integer = c.ContactID
        Dim itemAcct As String = c.AccountNumber
        Dim itemCotType As Integer = c.ContactType
        Dim itemName As String = c.Name
        Dim item As New WPFListItem(itemID, itemName, tempFullName, tempMainPhone, tempAcctMgr, tempBillMgr, itemAcct)
        item.Width = ItemWidth
        item.ContactType = itemCotType
        ' Set before Items.Add, so it is the row's zero-based index in Items.
        item.OriginalIndex = Items.Count
        ' The row is selected when its ID equals _CurrentValue, or when _CurrentValue is still 0.
        ' In the second case SelectItem changes _CurrentValue, so only the first row is picked;
        ' for example, first ID 42 is selected, and a following ID 57 is not because 57 differs
        ' from 42.
        Dim tempCurrentValue As Integer = _CurrentValue
        If tempCurrentValue <> 0 And item.ItemID = tempCurrentValue Then
            item.IsSelected = True
            SelectItem(item)
        ElseIf tempCurrentValue = 0 Then
            item.IsSelected = True
            SelectItem(item)
        End If

        ' Main-list rows route hover to OnItemMouseHover; search copies use OnSearchItemMouseHover
        ' instead.
        AddHandler item.SelectItem, AddressOf OnSelectItem
        AddHandler item.UnSelectItem, AddressOf OnUnSelectItem
        AddHandler item.MouseHover, AddressOf OnItemMouseHover
        AddHandler item.RightMouseButtonUp, AddressOf OnItemRightMouseButtonUp
        ' Adding to StackPanel1 and Items together keeps their indexes equal, which GetTopLocation
        ' and the scroll handling depend on.
        StackPanel1.Children.Add(item)
        Items.Add(item)
    End Sub

    Private Sub ClearStackItems()
        StackPanel1.Children.Clear()
    End Sub

    Private Sub ClearItems()
        Items.Clear()
    End Sub
    ''' <summary>
    ''' Aborts any icon pass still running before starting a new one, so two passes never set icons
    ''' over each other.
    ''' </summary>
    Private Sub StartIconThread()
        If Not IconThread Is Nothing Then
            If IconThread.IsAlive Then IconThread.Abort()
        End If
        IconThread = New System.Threading.Thread(AddressOf GetIcons)
        IconThread.Start()
    End Sub

#End Region

#Region "Thread Handling"

    ''' <summary>
    ''' Runs on IconThread. It reads Items and the icon fields directly, but sets each Source
    ''' through the row's own Dispatcher. Types 1 to 7 map to the client, private, prospect, vendor,
    ''' legal party, student and professional icons, and any other value such as 0 or 9 gets
    ''' otherIcon. The 25 ms pause makes the icons appear row by row without holding the UI thread.
    ''' </summary>
    Private Sub GetIcons()
        For Each Item As WPFListItem In Items
            Dim useArgs() As Object
            Select Case Item.ContactType
                Case 1
                    useArgs = {Item, clientIcon}
                Case 2
                    useArgs = {Item, privateIcon}
                Case 3
                    useArgs = {Item, prospectIcon}
                Case 4
                    useArgs = {Item, vendorIcon}
                Case 5
                    useArgs = {Item, legalpartyIcon}
                Case 6
                    useArgs = {Item, studentIcon}
                Case 7
                    useArgs = {Item, professionalIcon}
                Case Else
                    useArgs = {Item, otherIcon}
            End Select

            Item.cIcon.Dispatcher.Invoke(New SetIconDelegate(AddressOf SetIcon), useArgs)
            System.Threading.Thread.Sleep(25)
        Next
    End Sub

    ''' <summary>
    ''' Invoked on the UI thread by GetIcons; assigns the icon and asks the row to redraw.
    ''' </summary>
    Private Sub SetIcon(ByRef Item As WPFListItem, ByRef Icon As System.Windows.Media.ImageSource)
        Item.cIcon.Source = Icon
        Item.InvalidateVisual()
    End Sub

    Private Sub ClearStackChildren()
        If StackPanel1.Children.Count > 0 Then
            StackPanel1.Children.Clear()
        End If
    End Sub
#End Region

#Region "Delegate Handlers"

    ''' <summary>
    ''' Small readers of control state, invoked through the dispatcher from PopulateList_Async so
    ''' they run on the UI thread.
    ''' </summary>
    Private Function GetCurrentValue() As Integer
        Return _CurrentValue
    End Function

    Private Function GetStackCount() As Integer
        Return StackPanel1.Children.Count
    End Function

    Private Function GetCompanyOrSuperUser(ByVal EmpID As Integer) As Integer
        Return Utility.GetCompanyIDOrSuperUser(EmpID)
    End Function

    Private Function GetEmployeeIDHandler() As Integer
        Return Utility.GetEmployeeID()
    End Function

    Private Function GetStackChildren() As UIElementCollection
        Return StackPanel1.Children
    End Function
#End Region

#Region "New Item Handlers"
    ''' <summary>
    ''' Selection entry point for every caller; it simply delegates to SelectItemDelegateHandler.
    ''' </summary>
    Private Sub SelectItem(ByRef item As WPFListItem)
        SelectItemDelegateHandler(item)
    End Sub
    ''' <summary>
    ''' Clears the previous row's IsSelected flag only when its ID differs, so reselecting the same
    ''' row keeps it selected; the previous row's look is reset separately through its UnSelectItem
    ''' path. It then records the new row as current, applies the expanded white-on-gradient style,
    ''' and raises SelectedValueChanged last, after the styling is done.
    ''' </summary>
    Private Sub SelectItemDelegateHandler(ByRef Item As WPFListItem)
        If Not _CurrentItem Is Nothing Then
            If _CurrentItem.ItemID <> Item.ItemID Then _CurrentItem.IsSelected = False
        End If
        If Not Item.IsSelected Then
            Item.IsSelected = True
        End If
        _CurrentItem = Item
        _CurrentValue = Item.ItemID
        Item.lName.FontWeight = FontWeights.Bold
        ' The drop shadow is looked up in the row's own resources; if it is not found, the opacity
        ' change is skipped.
        Dim namedrop As System.Windows.Media.Effects.DropShadowEffect = Item.Resources("NameDropShadow")
        If Not namedrop Is Nothing Then
            namedrop.Opacity = 0.8
        End If

        Item.lName.Foreground = Brushes.White
        Item.lLine1.Foreground = Brushes.White
        Item.lLine2.Foreground = Brushes.White
        Item.lLine3.Foreground = Brushes.White
        Item.lLine4.Foreground = Brushes.White
        Item.lLine5.Foreground = Brushes.White
        Item.lLine1.Visibility = Visibility.Visible
        Item.lLine2.Visibility = Visibility.Visible
        Item.lLine3.Visibility = Visibility.Visible
        Item.lLine4.Visibility = Visibility.Visible
        Item.lLine5.Visibility = Visibility.Visible
        Item.Height = Double.NaN
        If Item.lLine5.Text = "" Then
            Item.Height = 73
        End If
        If Item.lLine4.Text = "" Then
            Item.Height = 61
        End If
        If Item.lLine3.Text = "" Then
            Item.Height = 49
        End If
        If Item.lLine2.Text = "" Then
            Item.Height = 37
        End If
        Item.rectBack.Fill = Utility.ListItemSelectedBackGradient
        Item.mBorder.Visibility = Visibility.Hidden
        Item.InvalidateVisual()
        RaiseEvent SelectedValueChanged(Item.ItemID)
    End Sub
    Private Sub UnselectItem(ByRef Item As WPFListItem)
        UnselectItemDelegateHandler(Item)
    End Sub

    ''' <summary>
    ''' Reverses the selected style: height 18, normal black text, extra lines collapsed,
    ''' transparent background and the name shadow hidden. The 18-high collapsed row is the height
    ''' GetTopLocation and the scroll handler assume for every unselected row.
    ''' </summary>
    Private Sub UnselectItemDelegateHandler(ByRef Item As WPFListItem)
        Item.Height = 18
        Item.lName.FontWeight = FontWeights.Normal
        Item.mBorder.Visibility = Visibility.Hidden
        Item.lName.Foreground = Brushes.Black
        Item.lLine1.Foreground = Brushes.Black
        Item.lLine2.Foreground = Brushes.Black
        Item.lLine3.Foreground = Brushes.Black
        Item.lLine4.Foreground = Brushes.Black
        Item.lLine5.Foreground = Brushes.Black
        Item.lLine1.Visibility = Visibility.Collapsed
        Item.lLine2.Visibility = Visibility.Collapsed
        Item.lLine3.Visibility = Visibility.Collapsed
        Item.lLine4.Visibility = Visibility.Collapsed
        Item.lLine5.Visibility = Visibility.Collapsed
        Item.rectBack.Fill = Brushes.Transparent

        Dim namedrop As System.Windows.Media.Effects.DropShadowEffect = Item.Resources("NameDropShadow")
        If Not namedrop Is Nothing Then
            namedrop.Opacity = 0
        End If
        Item.InvalidateVisual()
    End Sub
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Synchronous load on the calling thread. It clears both collections, then adds the sorted
    ''' contacts one by one through CreateAndAddToStack. Unlike PopulateList_Async it does not start
    ''' the icon pass.
    ''' </summary>
    Public Sub PopulateList()

        If GetStackCount() > 0 Then
            ClearStackItems()
        End If

        ClearItems()
        Dim superUser As Integer = GetCompanyOrSuperUser(Utility.GetEmployeeID())
        Dim count As Integer = 0
        Using cnm = New ContactNameManager(True, superUser)
            Dim ContactList = From c In cnm Order By c.Name
            For Each c In ContactList
                count += 1
                CreateAndAddToStack(c, count)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Filters the list. An empty string, or "search" in any letter case, hides SearchStack's
    ''' scroller and shows the main list again. Any other text shows only copies of rows whose
    ''' lower-cased name contains s. For example, "smi" matches "Smith Co" and not "Adams". When
    ''' exactly one copy matches, it is flagged IsSelected; SelectItem is not called, so no
    ''' SelectedValueChanged is raised.
    ''' </summary>
    Public Sub Filter(ByVal s As String)
        'check if loading thread is running and if user has been notified
        If Not PopulateThread Is Nothing AndAlso (PopulateThread.IsAlive And Not DisplayedLoadingMessage) Then
            'tell user to wait
            MsgBox("Your contact list is still loading. Your search may not return all the results until it is complete.", MsgBoxStyle.Information, "Loading Contact List")
            DisplayedLoadingMessage = True
        End If

        'clear stack panel
        If SearchStack.Children.Count > 0 Then
            ' Old results are cleared on every call, including a reset.
            SearchStack.Children.Clear()
        End If

        'handle the reset
        If s = "" Or s.ToLower = "search" Then
            SearchScroller.Visibility = Visibility.Collapsed
            ScrollViewer1.Visibility = Visibility.Visible
        Else
            'drop each item if its name does not contain some aspect of the filter
            SearchScroller.Visibility = Visibility.Visible
            ScrollViewer1.Visibility = Visibility.Collapsed
            For Each item As WPFListItem In Items
                'check if name contains filter
                If item.lName.Text.ToLower().Contains(s) <> Nothing Or item.lName.Text.ToLower().Contains(s) <> Nothing Or item.lName.Text.ToLower().Contains(s) <> Nothing Then
                    'add this item
                    Dim tempItem As WPFListItem = item.Clone
                    AddHandler tempItem.SelectItem, AddressOf OnSelectItem
                    AddHandler tempItem.UnSelectItem, AddressOf OnUnSelectItem
                    AddHandler tempItem.MouseHover, AddressOf OnSearchItemMouseHover
                    AddHandler tempItem.RightMouseButtonUp, AddressOf OnItemRightMouseButtonUp
                    SearchStack.Children.Add(tempItem)
                End If
            Next
            SearchStack.InvalidateVisual()

            'if only one item left, then select it
            If SearchStack.Children.Count = 1 Then
                Dim tempItem As WPFListItem = SearchStack.Children(0)
                tempItem.IsSelected = True
            End If
        End If

        Me.InvalidateVisual()
    End Sub

    ''' <summary>
    ''' If StackPanel1 already holds a row with this ID, the first match is selected the normal way.
    ''' Otherwise the contact is loaded by ID and a stand-alone expanded row is built. That row is
    ''' not added to any panel or to Items, but becomes _CurrentItem and BottomItem, and
    ''' SelectedValueChanged is raised for it. Its text keeps the default colors, unlike rows styled
    ''' by SelectItemDelegateHandler.
    ''' </summary>
    Public Sub GoToContact(ByVal contactID As Integer)
        ' The query is deferred, so Count runs it once, and the For Each with Exit For runs it
        ' again to take the first match.
        Dim questionItems As IEnumerable(Of WPFListItem) = From c As WPFListItem In StackPanel1.Children Where c.ItemID = contactID
        If questionItems.Count > 0 Then
            For Each questionItem In questionItems
                SelectItem(questionItem)
                Exit For
            Next
        Else
            Using cnm = New ContactNameManager(contactID)
                For Each c In cnm
                    Dim tempFullName As String = Trim(c.FirstName & " " & c.LastName)
                    If tempFullName <> "" And c.Title <> "" Then
                        tempFullName &= ", " & c.Title
                    End If
                    Dim tempMainPhone As String = Trim(c.MainPhone)
                    If tempMainPhone <> "" And c.MainExtension <> "" Then
                        tempMainPhone &= " x" & c.MainExtension
                    End If
                    Dim tempBillMgr As String = Utility.GetStaffFirstInitialLastName(c.BillingManager)
                    If tempBillMgr <> "" Then
                        tempBillMgr = "BillMgr: " & tempBillMgr
                    End If
                    Dim tempAcctMgr As String = Utility.GetStaffFirstInitialLastName(c.AssignedEmpID)
                    If tempAcctMgr <> "" Then
                        tempAcctMgr = "AcctMgr: " & tempAcctMgr
                    End If

                    Dim item As New WPFListItem(c.ContactID, c.Name, tempFullName, tempMainPhone, tempAcctMgr, tempBillMgr, c.AccountNumber)
                    If item.IsSelected = False Then
                        item.IsSelected = True
                    End If

                    ' Only the previous row's IsSelected flag is cleared here; its visuals are
                    ' left for its own handlers.
                    If Not _CurrentItem Is Nothing Then
                        If _CurrentItem.ItemID <> item.ItemID Then
                            _CurrentItem.IsSelected = False
                        End If
                    End If
                    _CurrentItem = item
                    _CurrentValue = item.ItemID
                    item.lName.FontWeight = FontWeights.Bold
                    item.lLine1.Visibility = Visibility.Visible
                    item.lLine2.Visibility = Visibility.Visible
                    item.lLine3.Visibility = Visibility.Visible
                    item.lLine4.Visibility = Visibility.Visible
                    item.lLine5.Visibility = Visibility.Visible
                    item.Height = Double.NaN
                    If item.lLine5.Text = "" Then
                        item.Height = 73
                    End If
                    If item.lLine4.Text = "" Then
                        item.Height = 61
                    End If
                    If item.lLine3.Text = "" Then
                        item.Height = 49
                    End If
                    If item.lLine2.Text = "" Then
                        item.Height = 37
                    End If
                    item.rectBack.Fill = Utility.ListItemSelectedBackGradient
                    item.mBorder.Visibility = Visibility.Hidden
                    BottomItem = item
                    RaiseEvent SelectedValueChanged(item.ItemID)
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Stops the icon pass if one is running; if no pass has been started, it does nothing.
    ''' </summary>
    Public Sub AbortImageLoad()
        If IconThread Is Nothing Then Exit Sub
        If IconThread.IsAlive Then IconThread.Abort()
    End Sub

    Public Sub AbortPopulateThread()
        If PopulateThread Is Nothing Then Exit Sub
        If PopulateThread.IsAlive Then PopulateThread.Abort()
    End Sub

    ''' <summary>
    ''' Reloads synchronously through PopulateList.
    ''' </summary>
    Public Sub RefreshList()
        PopulateList()
    End Sub
    ''' <summary>
    ''' Adds one contact at the end of the list, not at its sorted position, and formats its lines
    ''' the same way as CreateAndAddToStack. The icon is set directly because the control's icons
    ''' already exist by this time. OriginalIndex is Count - 1, taken after the Add, which gives the
    ''' same zero-based index as CreateAndAddToStack. The new row is then selected, raising
    ''' SelectedValueChanged.
    ''' </summary>
    Public Sub AddContact(ByVal c As ContactName)
        Dim tempFullName As String = Trim(c.FirstName & " " & c.LastName)
        If tempFullName <> "" And c.Title <> "" Then
            tempFullName &= ", " & c.Title
        End If
        Dim tempMainPhone As String = Trim(c.MainPhone)
        If tempMainPhone <> "" And c.MainExtension <> "" Then
            tempMainPhone &= " x" & c.MainExtension
        End If
        Dim tempBillMgr As String = Utility.GetStaffFirstInitialLastName(c.BillingManager)
        If tempBillMgr <> "" Then
            tempBillMgr = "BillMgr: " & tempBillMgr
        End If
        Dim tempAcctMgr As String = Utility.GetStaffFirstInitialLastName(c.AssignedEmpID)
        If tempAcctMgr <> "" Then
            tempAcctMgr = "AcctMgr: " & tempAcctMgr
        End If
        Dim item As New WPFListItem(c.ContactID, c.Name, tempFullName, tempMainPhone, tempAcctMgr, tempBillMgr, c.AccountNumber)

        StackPanel1.Children.Add(item)
        item.Width = StackPanel1.Width
        Select Case c.ContactType
            Case 1
                item.cIcon.Source = clientIcon
            Case 2
                item.cIcon.Source = privateIcon
            Case 3
                item.cIcon.Source = prospectIcon
            Case 4
                item.cIcon.Source = vendorIcon
            Case 5
                item.cIcon.Source = legalpartyIcon
            Case 6
                item.cIcon.Source = studentIcon
            Case 7
                item.cIcon.Source = professionalIcon
            Case Else
                item.cIcon.Source = otherIcon
        End Select
        item.Visibility = Windows.Visibility.Visible
        AddHandler item.SelectItem, AddressOf OnSelectItem
        AddHandler item.UnSelectItem, AddressOf OnUnSelectItem
        AddHandler item.MouseHover, AddressOf OnItemMouseHover
        AddHandler item.RightMouseButtonUp, AddressOf OnItemRightMouseButtonUp
        Items.Add(item)
        item.OriginalIndex = Items.Count - 1
        SelectItem(item)
    End Sub
#End Region

#Region "Hidden Methods"
    Private Function GetStackWidth() As Double
        Return StackPanel1.Width
    End Function
    ''' <summary>
    ''' Steps forward through Items and stops at the end instead of wrapping. An empty list gives
    ''' Nothing, and no current row gives the first row. With 3 rows and the current row at index 2,
    ''' the current row is returned. A current row that is not in Items gives IndexOf -1, so the row
    ''' at index 0 is returned.
    ''' </summary>
    Private Function GetNextItem() As WPFListItem

        If _ItemList.Count = 0 Then Return Nothing
        If _CurrentItem Is Nothing Then Return _ItemList.Item(0)
        Dim itemLocation As Integer = _ItemList.IndexOf(_CurrentItem)
        If itemLocation = _ItemList.Count - 1 Then Return _CurrentItem
        Return _ItemList.Item(itemLocation + 1)
    End Function

    ''' <summary>
    ''' Steps back through Items and stops at index 0 instead of wrapping. An empty list gives
    ''' Nothing, and no current row gives the first row.
    ''' </summary>
    Private Function GetPreviousItem() As WPFListItem
        If _ItemList.Count = 0 Then Return Nothing
        If _CurrentItem Is Nothing Then Return _ItemList.Item(0)
        Dim itemLocation As Integer = _ItemList.IndexOf(_CurrentItem)
        If itemLocation = 0 Then Return _CurrentItem
        Return _ItemList.Item(itemLocation - 1)
    End Function

    Private Function GetClone() As WPFListItem
        Dim ret As WPFListItem = _CurrentItem.Clone
        ret.lName.FontWeight = FontWeights.Bold
        Dim namedrop As System.Windows.Media.Effects.DropShadowEffect = ret.Resources("NameDropShadow")
        If Not namedrop Is Nothing Then
            namedrop.Opacity = 0.8
        End If


        ret.lName.Foreground = Brushes.White
        ret.lLine1.Foreground = Brushes.White
        ret.lLine2.Foreground = Brushes.White
        ret.lLine3.Foreground = Brushes.White
        ret.lLine4.Foreground = Brushes.White
        ret.lLine5.Foreground = Brushes.White
        ret.lLine1.Visibility = Visibility.Visible
        ret.lLine2.Visibility = Visibility.Visible
        ret.lLine3.Visibility = Visibility.Visible
        ret.lLine4.Visibility = Visibility.Visible
        ret.lLine5.Visibility = Visibility.Visible
        If ret.lLine5.Text = "" Then
            ret.Height = 73
        End If
        If ret.lLine4.Text = "" Then
            ret.Height = 61
        End If
        If ret.lLine3.Text = "" Then
            ret.Height = 49
        End If
        If ret.lLine2.Text = "" Then
            ret.Height = 37
        End If
        ret.rectBack.Fill = Utility.ListItemSelectedBackGradient
        ret.mBorder.Visibility = Visibility.Hidden
        ret.InvalidateVisual()
        Return ret
    End Function

    ''' <summary>
    ''' Estimates a row's top edge relative to the viewport as its index times 18 minus the scroll
    ''' offset. For example, index 5 with offset 40 gives 90 - 40 = 50. This is accurate only while
    ''' every row above it is collapsed to 18.
    ''' </summary>
    Private Function GetTopLocation(ByVal item As WPFListItem) As Double
        Dim ItemLocation As Integer = StackPanel1.Children.IndexOf(item)
        Dim ret As Double = ItemLocation * 18 - ScrollViewer1.VerticalOffset
        Return ret
    End Function

#End Region

End Class
