' Displays one document as a WPF list row: the ID and path are kept in fields, while the icon,
' name, year, project, category, staff and modified date live directly in named XAML elements.
' Clicking the row shows a selection rectangle and raises Selected. Clicking the name of a row
' that is already selected launches the part of the path after '#'. Each context-menu item from
' the "mContext" resource is aimed at this control, and each command's Executed handler raises a
' matching event carrying the ID, so the host does the actual work.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Markup

Public Class DocumentListItem

    ''' <summary>
    ''' Stays 0, and the path stays empty, when the parameterless constructor is used and nothing
    ''' sets them afterwards.
    ''' </summary>
    Private DocID As Integer = 0
    Private DocPath As String = ""

    Event Selected(ByVal DocID As Integer) 'When the item is selected (clicked)
    Event ShowDetails(ByVal DocID As Integer)
    Event ShowReviews(ByVal DocID As Integer)
    Event OpenFile(ByVal DocID As Integer)
    Event EmailFile(ByVal DocID As Integer)
    Event CopyTo(ByVal DocID As Integer)
    Event CreateTimeCard(ByVal DocID As Integer)

    Public Property DocumentID As Integer
        Get
            Return DocID
        End Get
        Set(ByVal value As Integer)
            DocID = value
        End Set
    End Property

    Public Property DocumentPath As String
        Get
            Return DocPath
        End Get
        Set(ByVal value As String)
            DocPath = value
        End Set
    End Property

    ''' <summary>
    ''' This property and the text properties below store nothing themselves; they read and write
    ''' the named elements, so they fail if used before InitializeComponent.
    ''' </summary>
    Public Property DocumentIcon As ImageSource
        Get
            Return docIcon.Source
        End Get
        Set(ByVal value As ImageSource)
            docIcon.Source = value
        End Set
    End Property

    Public Property FileName As String
        Get
            Return docName.Text
        End Get
        Set(ByVal value As String)
            docName.Text = value
        End Set
    End Property

    Public Property Year As String
        Get
            Return docYear.Text
        End Get
        Set(ByVal value As String)
            docYear.Text = value
        End Set
    End Property

    Public Property Project As String
        Get
            Return docProject.Text
        End Get
        Set(ByVal value As String)
            docProject.Text = value
        End Set
    End Property

    Public Property Category As String
        Get
            Return docCategory.Text
        End Get
        Set(ByVal value As String)
            docCategory.Text = value
        End Set
    End Property

    Public Property Staff As String
        Get
            Return docStaff.Text
        End Get
        Set(ByVal value As String)
            docStaff.Text = value
        End Set
    End Property

    ''' <summary>
    ''' If reading the text block throws, the getter falls back to a new Date implicitly converted
    ''' to a String instead of passing the exception on.
    ''' </summary>
    Public Property ModifiedDate As String
        Get
            Dim mod_ As String
            Try
                mod_ = docModified.Text
            Catch ex As Exception
                Dim dt As New Date
                mod_ = dt
            End Try
            Return mod_
        End Get
        Set(ByVal value As String)
            docModified.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Selection state exists only as selectedRect's visibility. Setting True raises Selected every
    ''' time, even when the row is already selected, while setting False raises nothing, so clearing
    ''' other rows is left to the listener.
    ''' </summary>
    Public Property IsSelected As Boolean
        Get
            If selectedRect.Visibility = Visibility.Visible Then Return True
            Return False
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                selectedRect.Visibility = Visibility.Visible
                RaiseEvent Selected(DocumentID)
            Else
                selectedRect.Visibility = Visibility.Collapsed
            End If
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run before the property assignments because they write into the
    ''' named elements. fMod is stored as text, unparsed.
    ''' </summary>
    Sub New(ByVal ID As Integer, ByVal Path As String, ByVal Icon As ImageSource, ByVal fName As String, ByVal fYear As String, ByVal fProject As String, ByVal fCategory As String, ByVal fStaff As String, ByVal fMod As String)
        ' This call is required by the designer.
        InitializeComponent()
        DocumentID = ID
        DocumentPath = Path
        DocumentIcon = Icon
        FileName = fName
        Year = fYear
        Project = fProject
        Category = fCategory
        Staff = fStaff
        ModifiedDate = fMod
        SetCommandBindings()
    End Sub

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        SetCommandBindings()
    End Sub

    ''' <summary>
    ''' The menu is a resource rather than part of the control's visual tree. Setting each item's
    ''' CommandTarget to Me makes its command raise on this control, where the CanExecute/Executed
    ''' handlers below respond. Every item is cast to MenuItem, so any other kind of item would
    ''' throw here.
    ''' </summary>
    Private Sub SetCommandBindings()
        Dim mContext As ContextMenu = Me.Resources("mContext")
        For Each item As MenuItem In mContext.Items
            item.CommandTarget = Me
        Next
    End Sub

    ''' <summary>
    ''' This hover highlight (backRect) is independent of the selection highlight; NewValue is a
    ''' boxed Boolean, converted implicitly.
    ''' </summary>
    Private Sub hoverRect_IsMouseDirectlyOverChanged(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
        If e.NewValue Then
            backRect.Visibility = Visibility.Visible
        Else
            backRect.Visibility = Visibility.Collapsed
        End If
    End Sub

    Private Sub hoverRect_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        IsSelected = True
    End Sub

    ''' <summary>
    ''' The first click on an unselected row only selects it; a later click opens the link. For
    ''' example, DocPath "x#y" splits into {"x","y"} and "y" is started. A path without '#' makes
    ''' index 1 out of range; that error, and any Process.Start failure, is caught and shown in a
    ''' message box.
    ''' </summary>
    Private Sub docName_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        If Not IsSelected Then
            IsSelected = True
            Exit Sub
        End If
        Try
            Dim docPathEditLink As String = DocPath.Split("#")(1)
            Process.Start(docPathEditLink)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every CanExecute handler in this class sets True, so all menu commands stay enabled
    ''' regardless of state.
    ''' </summary>
    Private Sub DocumentViewerShowDetails_CanExecute(ByVal sender As System.Object, ByVal e As System.Windows.Input.CanExecuteRoutedEventArgs)
        e.CanExecute = True
    End Sub

    ''' <summary>
    ''' The Executed handlers only raise events with the ID; none of them touches the file or the
    ''' path itself.
    ''' </summary>
    Private Sub DocumentViewerShowDetails_Executed(ByVal sender As System.Object, ByVal e As System.Windows.Input.ExecutedRoutedEventArgs)
        RaiseEvent ShowDetails(DocumentID)
    End Sub

    Private Sub DocumentViewerShowReviews_CanExecute(sender As System.Object, e As System.Windows.Input.CanExecuteRoutedEventArgs)
        e.CanExecute = True
    End Sub

    Private Sub DocumentViewerShowReviews_Executed(sender As System.Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
        RaiseEvent ShowReviews(DocumentID)
    End Sub

    Private Sub DocumentViewerOpenFile_CanExecute(sender As System.Object, e As System.Windows.Input.CanExecuteRoutedEventArgs)
        e.CanExecute = True
    End Sub

    Private Sub DocumentViewerOpenFile_Executed(sender As System.Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
        RaiseEvent OpenFile(DocumentID)
    End Sub

    Private Sub DocumentViewerEmailFile_CanExecute(sender As System.Object, e As System.Windows.Input.CanExecuteRoutedEventArgs)
        e.CanExecute = True
    End Sub

    Private Sub DocumentViewerEmailFile_Executed(sender As System.Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
        RaiseEvent EmailFile(DocumentID)
    End Sub

    Private Sub DocumentViewerCopyTo_CanExecute(sender As System.Object, e As System.Windows.Input.CanExecuteRoutedEventArgs)
        e.CanExecute = True
    End Sub

    Private Sub DocumentViewerCopyTo_Executed(sender As System.Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
        RaiseEvent CopyTo(DocumentID)
    End Sub

    Private Sub DocumentViewerTimeCard_CanExecute(sender As System.Object, e As System.Windows.Input.CanExecuteRoutedEventArgs)
        e.CanExecute = True
    End Sub

    ''' <summary>
    ''' The handler is named TimeCard, but the event the host must subscribe to is CreateTimeCard.
    ''' </summary>
    Private Sub DocumentViewerTimeCard_Executed(sender As System.Object, e As System.Windows.Input.ExecutedRoutedEventArgs)
        RaiseEvent CreateTimeCard(DocumentID)
    End Sub

End Class
