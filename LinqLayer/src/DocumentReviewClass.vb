' Wraps rows of the tblDocumentReview LINQ to SQL entity in DocumentReview objects, and
' DocumentReviewManager keeps a list of them for one document. The manager loads every review row
' for a document ID through its own data context. It keeps that context for later Save and Delete
' calls, which submit through the same change tracker. A review is written only when its
' HasChanged flag is set: new objects start flagged, loaded ones do not, and the property setters
' never change the flag, so callers must set it after edits. An ID of zero marks a row that has
' not been inserted yet.
Imports System.Data.Linq
Imports System.Data.Linq.Mapping


Public Class DocumentReview
#Region "Instance Variables"
    ''' <summary>
    ''' Declared without a type, so it holds an Object; the HasChanged property converts it to
    ''' Boolean on each read and write.
    ''' </summary>
    Private _HasChanged = False

    Private _DocumentReviewsTable As tblDocumentReview
#End Region

#Region "Default Constructor"
    Public Sub New()
        DocumentReviewsTable = New tblDocumentReview
        ' A fresh entity has no database row yet, so it is flagged for Save to insert it.
        HasChanged = True
    End Sub

#End Region

#Region "Overloaded Constructor"
    Public Sub New(ByVal d As tblDocumentReview)
        ' Leaves HasChanged False, so Save skips a review loaded this way until a caller sets the
        ' flag.
        DocumentReviewsTable = d
    End Sub
#End Region

#Region "Properties"
    Public Property DocumentReviewsTable() As tblDocumentReview
        Get
            Return _DocumentReviewsTable
        End Get
        Set(ByVal value As tblDocumentReview)
            _DocumentReviewsTable = value
        End Set
    End Property

    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property

    Public Property DocumentReviewID() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldDocumentReviewID, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldDocumentReviewID = value
        End Set
    End Property

    Public Property DocumentID() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldDocumentID, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldDocumentID = value
        End Set
    End Property

    Public Property EmployeeID() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldEmployeeID = value
        End Set
    End Property

    Public Property ReviewDate() As DateTime
        Get
            Return nz(_DocumentReviewsTable.fldDate, DateTime.MinValue)
        End Get
        Set(ByVal value As DateTime)
            _DocumentReviewsTable.fldDate = value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return nz(_DocumentReviewsTable.fldSubject, "")
        End Get
        Set(ByVal value As String)
            _DocumentReviewsTable.fldSubject = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return nz(_DocumentReviewsTable.fldNotes, "")
        End Get
        Set(ByVal value As String)
            _DocumentReviewsTable.fldNotes = value
        End Set
    End Property

    Public Property Completed() As Boolean
        Get
            Return nz(_DocumentReviewsTable.fldCompleted, 0)
        End Get
        Set(ByVal value As Boolean)
            _DocumentReviewsTable.fldCompleted = value
        End Set
    End Property

    Public Property Priority() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldPriority, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldPriority = value
        End Set
    End Property

    Public Property From() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldFrom, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldFrom = value
        End Set
    End Property

    Public Property ActivityListOn() As Boolean
        Get
            Return nz(_DocumentReviewsTable.fldActivityListOn, 0)
        End Get
        Set(ByVal value As Boolean)
            _DocumentReviewsTable.fldActivityListOn = value
        End Set
    End Property

    Public Property ActivityListUnit() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldActivityListUnit, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldActivityListUnit = value
        End Set
    End Property

    Public Property ActivityListValue() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldActivityListValue, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldActivityListValue = value
        End Set
    End Property

    Public Property PopupOn() As Boolean
        Get
            Return nz(_DocumentReviewsTable.fldPopupOn, 0)
        End Get
        Set(ByVal value As Boolean)
            _DocumentReviewsTable.fldPopupOn = value
        End Set
    End Property

    Public Property PopupUnit() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldPopupUnit, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldPopupUnit = value
        End Set
    End Property

    Public Property PopupValue() As Integer
        Get
            Return nz(_DocumentReviewsTable.fldPopupValue, 0)
        End Get
        Set(ByVal value As Integer)
            _DocumentReviewsTable.fldPopupValue = value
        End Set
    End Property

    Public Property SentToTimeCard() As Boolean
        Get
            Return nz(_DocumentReviewsTable.fldSentToTimeCard, 0)
        End Get
        Set(ByVal value As Boolean)
            _DocumentReviewsTable.fldSentToTimeCard = value
        End Set
    End Property


#End Region

#Region "ReadOnly Properties"
    Public ReadOnly Property EmployeeName() As String
        Get
            ' Looks up the name from EmployeeID on every read; nothing is cached.
            Return GetStaffFullName(EmployeeID)
        End Get
    End Property

    Public ReadOnly Property DateString() As String
        Get
            ' ToShortDateString follows the current culture's short date pattern.
            Return ReviewDate.ToShortDateString
        End Get
    End Property

#End Region

#Region "Methods"

#End Region

#Region "Shared Methods"

#End Region

End Class

''' <summary>
''' A list of reviews that also owns the data context the reviews were read through.
''' </summary>
Public Class DocumentReviewManager
    Inherits List(Of DocumentReview)

#Region "Instance Variabls"
    ''' <summary>
    ''' Created once in the constructor and kept for the manager's lifetime; LINQ to SQL tracks
    ''' changes only on entities attached to the context that loaded them, and Save and Delete rely
    ''' on that.
    ''' </summary>
    Dim db As OfficeToolsDataContext

#End Region

#Region "Sub New"
    Public Sub New(ByVal DocumentID As Integer)
        db = New OfficeToolsDataContext(GetSQLConnectionString())
        ' The query is deferred and runs when the loop starts, returning every row whose document
        ' ID matches; an unknown ID leaves the list empty.
        For Each d In (From x In db.tblDocumentReviews Where x.fldDocumentID = DocumentID)
            Me.Add(New DocumentReview(d))
        Next
    End Sub

#End Region
#Region "methods"
    ''' <summary>
    ''' Only adds the review to the list; its entity is not attached to the context until Save
    ''' inserts it.
    ''' </summary>
    Public Function AddNew() As DocumentReview
        Dim d As New DocumentReview
        MyBase.Add(d)
        Return d
    End Function

    Public Sub Save()
        For Each m As DocumentReview In Me
            ' Each flagged review triggers its own SubmitChanges, so earlier reviews stay
            ' committed even if a later one throws.
            Save(m)
        Next
    End Sub

    Public Sub Save(ByVal d As DocumentReview)
        If d.HasChanged Then
            ' An ID of zero means the entity was never inserted, e.g. one made by AddNew; loaded
            ' entities have a nonzero ID and reach the database through change tracking when
            ' SubmitChanges runs.
            If d.DocumentReviewID = 0 Then
                db.tblDocumentReviews.InsertOnSubmit(d.DocumentReviewsTable)
            End If
            db.SubmitChanges()
            ' Runs only after the submit succeeds: an exception from SubmitChanges skips this call
            ' and the flag reset, so the review stays flagged for another Save.
            CreateActivityListEvent(d)
            d.HasChanged = False
        End If
    End Sub

    Public Sub Delete(ByVal d As DocumentReview)
        ' A review with ID zero was never stored, so it is only dropped from the list with no
        ' database call.
        If d.DocumentReviewID <> 0 Then
            db.tblDocumentReviews.DeleteOnSubmit(d.DocumentReviewsTable)
            db.SubmitChanges()
        End If
        ' Remove matches by reference, since DocumentReview does not override Equals.
        Me.Remove(d)
    End Sub
#End Region
End Class
