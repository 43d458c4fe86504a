' A WPF control that lists one contact's documents as DocumentListItem rows in docStack, filtered
' and sorted by its public properties. Setting ContactID clears every filter, and each filter or
' sort setter raises a private event that SetFilters handles. SetFilters reloads the documents,
' narrows them and passes the result to CreateUIDisplay. CreateUIDisplay builds a sorted query and
' gives it to a background thread, which creates each row on the dispatcher thread. Row events are
' re-raised to the host with the document ID, and selecting a row deselects the others.
Imports System.Threading

Public Class DocumentViewer
#Region " Events "
    Public Event ShowDetails(ByVal DocID As Integer)
    Public Event ShowReviews(ByVal DocID As Integer)
    Public Event OpenFile(ByVal DocID As Integer)
    Public Event EmailFile(ByVal DocID As Integer)
    Public Event CopyTo(ByVal DocID As Integer)
    Public Event TimeCard(ByVal DocID As Integer)
    Public Event IndexChanged()
#End Region

#Region " Class Variables "
    ''' <summary>
    ''' The single worker thread that fills docStack. CreateUIDisplay stops it if it is still alive
    ''' before starting a new one.
    ''' </summary>
    Private DocThread As Thread

    ''' <summary>
    ''' These delegates let the worker thread run UI methods through Dispatcher.Invoke, because
    ''' docStack may only be changed on the thread that owns it.
    ''' </summary>
    Private Delegate Sub ClearItemDelegate()
    Private Delegate Sub CreateItemDelegate(ByRef doc As Document)
    Private Delegate Sub AddHandlersDelegate(ByVal item As DocumentListItem)
    Private Delegate Sub DisplayDocumentsDelegate(ByVal docQuery As System.Linq.IOrderedEnumerable(Of LinqLayer.Document))
    Private Delegate Sub DisplayDocumentDelegate(ByRef doc As DocumentListItem)
#End Region

#Region " Properties "

#Region " Data Providers "
    ''' <summary>
    ''' Stays Nothing until the first SetFilters call, which builds a new DocumentManager for
    ''' CurrentContactID on every refresh.
    ''' </summary>
    Private Documents As LinqLayer.DocumentManager
    Private Contacts As New LinqLayer.ContactNameManager(True)
    Private Projects As New LinqLayer.ProjectManager
    Private Categories As New LinqLayer.DocCategoryManager
    Private Staff As New LinqLayer.EmployeeManager(True)
#End Region
    Private CurrentContactID As Integer = 0

#Region " Filters "
    Private _ProjectFilter As Integer = 0
    Private _CategoryFilter As Integer = 0
    Private _StaffFilter As Integer = 0
    Private _FileTypeFilter As String = ""
    Private _YearFilter As Integer = 0
    Private _FileNameFilter As String = ""
#End Region

    ''' <summary>
    ''' File name is the default order and is also the fallback in CreateUIDisplay's Case Else.
    ''' </summary>
    Private _OrderBy As SortStyle = SortStyle.enFileName
    ''' <summary>
    ''' Set in SetFilters after all filters are applied and before any rows are drawn, so ItemCount
    ''' gives the filtered total while rows are still being added.
    ''' </summary>
    Private _docCount As Integer
    Private _CurrentIndex As Integer
#End Region

#Region " Exposed Read-Only Methods "
    Private Event FilterChanged()
    Public ReadOnly Property ItemCount() As Integer
        Get
            Return _docCount
        End Get
    End Property

    ''' <summary>
    ''' Returns the position in docStack.Children of the first selected row, or -1 if no row is
    ''' selected or the query throws. For example, with rows A, B and C where B is selected, the
    ''' result is 1.
    ''' </summary>
    Public ReadOnly Property CurrentIndex() As Integer
        Get
            Dim retval As Integer = -1
            Try
                Dim Selected = From x As DocumentListItem In docStack.Children Where x.IsSelected = True
                If Selected.Count > 0 Then
                    For Each item As DocumentListItem In Selected
                        retval = docStack.Children.IndexOf(item)
                        Exit For
                    Next
                End If
            Catch
            End Try

            Return retval
        End Get
    End Property

    ''' <summary>
    ''' Returns the DocumentID of the first selected row, or 0 if no row is selected or the query
    ''' throws.
    ''' </summary>
    Public ReadOnly Property DocumentID() As Integer
        Get
            Dim id As Integer = 0
            Try
                Dim Selected = From x As DocumentListItem In docStack.Children Where x.IsSelected = True

                For Each item As DocumentListItem In Selected
                    id = item.DocumentID
                    Exit For
                Next
            Catch
            End Try

            Return id

        End Get
    End Property
#End Region

#Region " Filtering "
    Public Property ContactID() As Integer
        Get
            Return CurrentContactID
        End Get
        Set(ByVal value As Integer)
            ' ClearFilters raises FilterChanged, so a contact change resets the filters and
            ' reloads once. This happens even when the new ID equals the old one.
            CurrentContactID = value
            ClearFilters()
        End Set
    End Property

    Public Property ProjectFilter() As Integer
        Get
            Return _ProjectFilter
        End Get
        Set(ByVal value As Integer)
            ' Each setter raises FilterChanged even when the value is unchanged, so assigning a
            ' filter always causes a full reload and redraw.
            _ProjectFilter = value
            RaiseEvent FilterChanged()
        End Set
    End Property
    Public Property CategoryFilter() As Integer
        Get
            Return _CategoryFilter
        End Get
        Set(ByVal value As Integer)
            _CategoryFilter = value
            RaiseEvent FilterChanged()
        End Set
    End Property
    Public Property StaffFilter() As Integer
        Get
            Return _StaffFilter
        End Get
        Set(ByVal value As Integer)
            _StaffFilter = value
            RaiseEvent FilterChanged()
        End Set
    End Property
    Public Property FileTypeFilter() As String
        Get
            Return _FileTypeFilter
        End Get
        Set(ByVal value As String)
            _FileTypeFilter = value
            RaiseEvent FilterChanged()
        End Set
    End Property
    Public Property YearFilter() As Integer
        Get
            Return _YearFilter
        End Get
        Set(ByVal value As Integer)
            _YearFilter = value
            RaiseEvent FilterChanged()
        End Set
    End Property
    Public Property FileNameFilter() As String
        Get
            Return _FileNameFilter
        End Get
        Set(ByVal value As String)
            _FileNameFilter = value
            RaiseEvent FilterChanged()
        End Set
    End Property

    ''' <summary>
    ''' enFileType is 0, so enFileName is 1 and enModDate is 6.
    ''' </summary>
    Public Enum SortStyle
        enFileType = 0
        enFileName
        enYear
        enProject
        enCategory
        enStaff
        enModDate
    End Enum
    Private Event SortStyleChanged()
    Public Property ViewSortStyle() As LinqLayer.DocumentViewer.SortStyle
        Get
            Return _OrderBy
        End Get
        Set(ByVal value As LinqLayer.DocumentViewer.SortStyle)
            _OrderBy = value
            RaiseEvent SortStyleChanged()
        End Set
    End Property

#End Region

#Region " Customized Filters "
#End Region

#Region " Methods "
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


#Region " Setting Filters "
    ''' <summary>
    ''' Runs on every FilterChanged and SortStyleChanged. It reloads the contact's documents and then narrows them one
    ''' filter at a time, where 0 or "" means that filter is off. Setting two filters in a row
    ''' therefore reloads and redraws twice.
    ''' </summary>
    Private Sub SetFilters() Handles Me.FilterChanged, Me.SortStyleChanged
        ' A new manager is built on each refresh, so the list is loaded again for the current
        ' contact instead of reusing the earlier load.
        Documents = New DocumentManager(Me.ContactID)

        Dim LI As IEnumerable(Of Document)
        Dim CI As IEnumerable(Of Document)
        Dim SI As IEnumerable(Of Document)
        Dim FI As IEnumerable(Of Document)
        Dim YI As IEnumerable(Of Document)
        Dim PI As IEnumerable(Of Document)

        Dim Items As New List(Of Document)
        Dim NarrowList As New List(Of Document)
        Dim FinalList As List(Of Document)

        LI = From x In Documents Select x
        ' Items starts as a copy of the whole contact list, and each active filter below replaces
        ' it with a narrower list.
        Items.AddRange(LI.ToList)

        If Me.ProjectFilter <> 0 Then
            PI = From x In Items Where x.ProjectID = Me.ProjectFilter
            Items = PI.ToList
        End If

        If Me.CategoryFilter <> 0 Then
            ' CategoryFilter is compared with the document's FileTypeID, not with an extension.
            CI = From x In Items Where x.FileTypeID = Me.CategoryFilter
            Items = CI.ToList
        End If

        If Me.StaffFilter <> 0 Then
            SI = From x In Items Where x.EmployeeID = Me.StaffFilter
            Items = SI.ToList
        End If

        If Me.FileTypeFilter <> "" Then
            ' An exact, case-sensitive match on FileExtension, unlike the file name test below.
            FI = From x In Items Where x.FileExtension = Me.FileTypeFilter
            Items = FI.ToList
        End If

        If Me.YearFilter <> 0 Then
            YI = From x In Items Where x.Year = YearFilter
            Items = YI.ToList
        End If

        If Me.FileNameFilter <> "" Then
            ' A case-insensitive substring match, because both sides are lowered. For example,
            ' "Rep" matches "Annual_Report.pdf".
            For Each item As Document In Items
                If item.FileName.ToLower.Contains(FileNameFilter.ToLower) Then
                    NarrowList.Add(item)
                End If
            Next
            Items = NarrowList
        End If

        _docCount = Items.Count

        FinalList = Items
        CreateUIDisplay(FinalList)
    End Sub

    Public Sub ClearFilters()
        _FileTypeFilter = ""
        _CategoryFilter = 0
        _ProjectFilter = 0
        _StaffFilter = 0
        _YearFilter = 0
        _FileNameFilter = ""
        RaiseEvent FilterChanged()
    End Sub

    Private Sub CreateUIDisplay(ByVal Docs As List(Of Document))

        ' The query is deferred, so the sort chosen by ViewSortStyle runs on the worker thread when
        ' DisplayDocuments enumerates it.
        Dim SortedDocs As System.Linq.IOrderedEnumerable(Of LinqLayer.Document)
        ' Every branch sorts in ascending order. Any value not listed, including enFileName, sorts
        ' by FileName.
        Select Case _OrderBy
            Case SortStyle.enFileType
                SortedDocs = From x In Docs Order By x.FileExtension
            Case SortStyle.enYear
                SortedDocs = From x In Docs Order By x.Year
            Case SortStyle.enProject
                SortedDocs = From x In Docs Order By x.ProjectString
            Case SortStyle.enCategory
                SortedDocs = From x In Docs Order By x.CategoryString
            Case SortStyle.enStaff
                SortedDocs = From x In Docs Order By x.StaffString
            Case SortStyle.enModDate
                SortedDocs = From x In Docs Order By x.ModifiedDate
            Case Else
                SortedDocs = From x In Docs Order By x.FileName
        End Select
        ' If an earlier fill is still running, it is aborted. After a 500 ms pause, the stack is
        ' cleared on its dispatcher so rows from the old query do not mix with the new ones.
        If Not DocThread Is Nothing Then
            If DocThread.IsAlive Then
                DocThread.Abort()
                Thread.Sleep(500)
                Me.docStack.Dispatcher.Invoke(New ClearItemDelegate(AddressOf ClearItems))
            End If
        End If

        DocThread = New Thread(AddressOf DisplayDocuments)
        ' Start passes the sorted query as the argument of DisplayDocuments.
        DocThread.Start(SortedDocs)
    End Sub

    Private Sub DisplayDocuments(ByVal docQuery As System.Linq.IOrderedEnumerable(Of LinqLayer.Document))

        ' The stack is cleared again on the UI thread before any new row is added, so each fill
        ' starts empty.
        Me.Dispatcher.Invoke(New ClearItemDelegate(AddressOf ClearItems))

        'clear the stack
        Dim docUpdater As New CreateItemDelegate(AddressOf CreateItem)

        ' Enumerating the query here runs the filter results' sort on the worker thread. Each
        ' Invoke waits until its row exists, so rows appear in sorted order, one at a time. The 2
        ' ms pause after each row means 500 documents take at least one second to show.
        For Each doc As Document In docQuery
            Me.Dispatcher.Invoke(docUpdater, doc)
            Thread.Sleep(2)
        Next
    End Sub

    Private Sub ClearItems()
        Me.docStack.Children.Clear()
    End Sub

    Private Sub CreateItem(ByRef doc As Document)
        ' Runs on the dispatcher thread because it is invoked from DisplayDocuments. It copies the
        ' document's display fields into a new row and converts its icon bitmap into a
        ' BitmapImage.
        Dim Item As New DocumentListItem(doc.DocumentID, doc.DocumentPath, Utility.GetBitmapImageFromBitmap(doc.IconImage), doc.FileName, doc.YearString, doc.ProjectString, doc.CategoryString, doc.StaffString, doc.ModifiedString)
        Item.IsSelected = False
        Item.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch
        ' The row starts at the stack's current width, and docStack_SizeChanged updates this width
        ' later.
        Item.Width = docStack.Width

        ' The handlers are attached before the row is added, so a row is never shown without its
        ' events wired.
        AddHandlers(Item)
        Dim docUpdater As New DisplayDocumentDelegate(AddressOf DisplayDocument)
        docStack.Dispatcher.Invoke(docUpdater, Item)

    End Sub

    Private Sub OnThreadAborted()

    End Sub

    Private Sub DisplayDocument(ByRef doc As DocumentListItem)
        Me.docStack.Children.Add(doc)
    End Sub

#End Region

#Region " Window Sizing "
    ''' <summary>
    ''' Keeps each row as wide as docStack whenever the stack changes size.
    ''' </summary>
    Private Sub docStack_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs)
        For Each item As LinqLayer.DocumentListItem In docStack.Children
            item.Width = docStack.Width
        Next
    End Sub
#End Region

#Region " Control Events "
    ''' <summary>
    ''' Routes each row's events to the forwarders below. The row's CreateTimeCard event is raised
    ''' to the host as TimeCard.
    ''' </summary>
    Private Sub AddHandlers(ByRef Item As DocumentListItem)
        AddHandler Item.ShowDetails, AddressOf OnItemShowDetails
        AddHandler Item.ShowReviews, AddressOf OnItemShowReviews
        AddHandler Item.OpenFile, AddressOf OnItemOpenFile
        AddHandler Item.EmailFile, AddressOf OnItemEmailFile
        AddHandler Item.CopyTo, AddressOf OnItemCopyTo
        AddHandler Item.CreateTimeCard, AddressOf OnItemTimeCard
        AddHandler Item.Selected, AddressOf OnItemSelected
    End Sub

    ''' <summary>
    ''' Makes selection single-choice by clearing IsSelected on every row whose DocumentID differs
    ''' from the clicked one. The host then receives IndexChanged and can read CurrentIndex or
    ''' DocumentID. Rows that share the same DocumentID all stay selected.
    ''' </summary>
    Private Sub OnItemSelected(ByVal DocID As Integer)
        For Each item As DocumentListItem In docStack.Children
            If item.DocumentID <> DocID Then
                item.IsSelected = False
            End If
        Next
        RaiseEvent IndexChanged()
    End Sub

    ''' <summary>
    ''' The forwarders below pass each row action to the host unchanged, carrying the row's
    ''' DocumentID.
    ''' </summary>
    Private Sub OnItemShowDetails(ByVal DocID As Integer)
        RaiseEvent ShowDetails(DocID)
    End Sub

    Private Sub OnItemShowReviews(ByVal DocID As Integer)
        RaiseEvent ShowReviews(DocID)
    End Sub

    Private Sub OnItemOpenFile(ByVal DocID As Integer)
        RaiseEvent OpenFile(DocID)
    End Sub

    Private Sub OnItemEmailFile(ByVal DocID As Integer)
        RaiseEvent EmailFile(DocID)
    End Sub

    Private Sub OnItemCopyTo(ByVal DocID As Integer)
        RaiseEvent CopyTo(DocID)
    End Sub

    Private Sub OnItemTimeCard(ByVal DocID As Integer)
        RaiseEvent TimeCard(DocID)
    End Sub
#End Region
#End Region

End Class
