' Wraps rows of the notes table as Note objects and keeps them in a list that loads, inserts,
' saves and deletes them through a LINQ to SQL context. Note exposes each column as a property
' whose getter turns a null column into 0, an empty string, False or NullDate, plus display
' strings from staff and company lookups. NoteManager fills itself from the context, newest note
' date first, optionally for one contact. A NoteID of 0 marks a note not yet in the database,
' which decides whether Save inserts and whether Delete touches the database.
Imports System.Data.Linq
Public Class Note
    Implements IDisposable
    ''' <summary>
    ''' The row every property reads and writes; set by the constructors and cleared by Dispose.
    ''' </summary>
    Private _NotesTable As tblNote
    ''' <summary>
    ''' Nothing in this file sets it to True; NoteManager.Save resets it to False after submitting.
    ''' </summary>
    Private _HasChanged As Boolean = False
    ''' <summary>
    ''' Starts from a blank row, so NoteID reads 0 and NoteManager.Save inserts it.
    ''' </summary>
    Sub New()
        Dim nt As New tblNote
        NotesTable = nt
    End Sub

    ''' <summary>
    ''' Wraps the row as given, so property changes land on the entity the manager's context tracks
    ''' and go out on its next SubmitChanges.
    ''' </summary>
    Sub New(ByVal NoteTable As tblNote)
        Me.NotesTable = NoteTable
    End Sub

    Property NotesTable() As tblNote
        Get
            Return _NotesTable
        End Get
        Set(ByVal value As tblNote)
            _NotesTable = value
        End Set
    End Property
    Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property
    Property NoteID() As Integer
        Get
            ' 0 means the row has no ID yet; Save and Delete in NoteManager branch on that.
            Return nz(NotesTable.fldNoteID, 0)
        End Get
        Set(ByVal value As Integer)
            NotesTable.fldNoteID = value
        End Set
    End Property
    Property ContactID() As Integer
        Get
            Return nz(NotesTable.fldContactID, 0)
        End Get
        Set(ByVal value As Integer)
            NotesTable.fldContactID = value
        End Set
    End Property
    Property Subject() As String
        Get
            Return nz(NotesTable.fldNoteSubject, "")
        End Get
        Set(ByVal value As String)
            NotesTable.fldNoteSubject = value
        End Set
    End Property
    Property Memo() As String
        Get
            Return nz(NotesTable.fldNoteMemo, "")
        End Get
        Set(ByVal value As String)
            NotesTable.fldNoteMemo = value
        End Set
    End Property
    Property NoteDate() As Date
        Get
            ' NullDate stands in for a missing date; the string properties below turn it into an
            ' empty string.
            Return nz(NotesTable.fldNoteDate, NullDate)
        End Get
        Set(ByVal value As Date)
            NotesTable.fldNoteDate = value
        End Set
    End Property
    Property NoteTime() As Date
        Get
            Return nz(NotesTable.fldNoteTime, NullDate)
        End Get
        Set(ByVal value As Date)
            NotesTable.fldNoteTime = value
        End Set
    End Property
    Property EmployeeID() As Integer
        Get
            Return nz(NotesTable.fldEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            NotesTable.fldEmployeeID = value
        End Set
    End Property
    Property SentToTimeCard() As Boolean
        Get
            ' A null flag reads as False.
            Return nz(NotesTable.fldSentToTimeCard, False)
        End Get
        Set(ByVal value As Boolean)
            NotesTable.fldSentToTimeCard = value
        End Set
    End Property
    Property ModifiedDate() As Date
        Get
            Return nz(NotesTable.fldModifiedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            NotesTable.fldModifiedDate = value
        End Set
    End Property
    Property ModifiedBy() As Integer
        Get
            Return nz(NotesTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            NotesTable.fldModifiedBy = value
        End Set
    End Property
    Property CreatedDate() As Date
        Get
            Return nz(NotesTable.fldCreatedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            NotesTable.fldCreatedDate = value
        End Set
    End Property
    Property CreatedBy() As Integer
        Get
            Return nz(NotesTable.fldCreatedBy, 0)
        End Get
        Set(ByVal value As Integer)
            NotesTable.fldCreatedBy = value
        End Set
    End Property
    Property Audit() As String
        Get
            Return nz(NotesTable.fldAudit, "")
        End Get
        Set(ByVal value As String)
            NotesTable.fldAudit = value
        End Set
    End Property
    Property OutlookDirty() As Boolean
        Get
            Return nz(NotesTable.fldOutlookDirty, False)
        End Get
        Set(ByVal value As Boolean)
            NotesTable.fldOutlookDirty = value
        End Set
    End Property
    Property OutlookEntryID() As String
        Get
            Return nz(NotesTable.fldOutlookEntryID, "")
        End Get
        Set(ByVal value As String)
            NotesTable.fldOutlookEntryID = value
        End Set
    End Property
    Property OutlookLastModified() As Date
        Get
            Return nz(NotesTable.fldOutlookLastModified, NullDate)
        End Get
        Set(ByVal value As Date)
            NotesTable.fldOutlookLastModified = value
        End Set
    End Property
#Region "Related"
    ''' <summary>
    ''' Staff initials of the creator, looked up on each read.
    ''' </summary>
    ReadOnly Property CreatedByString() As String
        Get
            Return GetStaffInitials(CreatedBy)
        End Get
    End Property
    ReadOnly Property CreatedDateString() As String
        Get
            ' Short date in the current culture, or an empty string when the column was null.
            If CreatedDate <> Utility.NullDate Then
                Return CreatedDate.ToShortDateString
            Else
                Return ""
            End If
        End Get
    End Property
    ReadOnly Property ModifiedByString() As String
        Get
            Return GetStaffInitials(ModifiedBy)
        End Get
    End Property
    ReadOnly Property ModifiedDateString() As String
        Get
            If ModifiedDate <> Utility.NullDate Then
                Return ModifiedDate.ToShortDateString
            Else
                Return ""
            End If
        End Get
    End Property
    Property TimeString() As String
        Get
            If NoteTime <> NullDate Then
                Return NoteTime.ToShortTimeString
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' Text that passes Utility.ValidateTime sets NoteTime; other text leaves it unchanged,
            ' and any exception is shown in a message box instead of reaching the caller.
            Dim t As New DateTime
            Try
                If Utility.ValidateTime(value, t, Nothing) Then
                    NoteTime = t
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Set
    End Property
    ReadOnly Property ContactString() As String
        Get
            ' Company name for the note's contact, looked up on each read.
            Return GetCompanyName(ContactID)
        End Get
    End Property
    ReadOnly Property StaffString() As String
        Get
            Return GetStaffInitials(EmployeeID)
        End Get
    End Property
#End Region

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Only the reference to the row is dropped; nothing is written to the database.
            NotesTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

Public Class NoteManager
    Inherits List(Of Note)
    Implements IDisposable

    ''' <summary>
    ''' One context per manager; every Save and Delete goes through it, and Dispose releases it.
    ''' </summary>
    Dim db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)

    Sub New()
        ' The query runs when the loop enumerates it; each row is wrapped in a Note, newest note
        ' date first.
        Dim Notes = From x As tblNote In db.tblNotes Order By x.fldNoteDate Descending
        For Each n As tblNote In Notes
            Dim m As New Note(n)
            Me.Add(m)
        Next
    End Sub

    Sub New(ByVal ContactID As Integer)
        ' Same as the other constructor, but only notes whose contact ID matches.
        Dim notes = (From x As tblNote In db.tblNotes _
                      Where (x.fldContactID = ContactID) _
                      Order By x.fldNoteDate Descending _
                      Select x)

        For Each n As tblNote In notes
            Dim note As New Note(n)
            Me.Add(note)
        Next

    End Sub

    ''' <summary>
    ''' The note only joins the list; it reaches the database on a later Save.
    ''' </summary>
    Function AddNew() As Note
        Dim n As New Note
        Me.Add(n)
        Return n
    End Function
    Public Sub Save(ByVal n As Note)
        ' Only new notes need InsertOnSubmit; changes to loaded rows are already tracked by the
        ' context.
        If n.NoteID = 0 Then
            db.tblNotes.InsertOnSubmit(n.NotesTable)
        End If
        ' SubmitChanges sends every pending change on the shared context, not just this note's.
        db.SubmitChanges()
        ' HasChanged is cleared only after a submit that did not throw.
        If n.HasChanged Then
            n.HasChanged = False
        End If
    End Sub
    Public Sub Save()
        For Each nt As Note In Me
            ' Submits once per note; an exception leaves the loop, so later notes are not
            ' submitted by this call.
            If nt.NoteID = 0 Then
                db.tblNotes.InsertOnSubmit(nt.NotesTable)
            End If
            db.SubmitChanges()
            If nt.HasChanged Then
                nt.HasChanged = False
            End If
        Next
    End Sub
    Public Sub Delete(ByVal n As Note)
        ' An unsaved note is only removed from the list; a saved one is deleted from the database
        ' at once.
        If n.NoteID <> 0 Then
            db.tblNotes.DeleteOnSubmit(n.NotesTable)
            db.SubmitChanges()
        End If
        Me.Remove(n)
    End Sub
#Region " IDisposable Support "
    ' Detect redundant calls
    Private disposedValue As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Each note is disposed and the list cleared before the context is released.
            For Each n As Note In Me
                n.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    ' IDisposable
    ''' <summary>
    ''' Disposes of this object when called
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
