''' <summary>
''' Wraps one tblProjectNote row and exposes its fields as typed properties that read and write the
''' row directly. Nullable columns are read through Utility.nz, with False, an empty string or
''' Utility.NullDate as defaults. The date and time setters split one moment into a date-only value
''' and a time on a fixed base day. Dispose drops the row reference, so the properties must not be
''' used afterwards.
''' </summary>
Public Class ProjectNotes
    Implements IDisposable
    Public Property ProjectNotesTable() As tblProjectNote
        Get
            Return Me._ProjectNotesTable
        End Get
        Set(ByVal Value As tblProjectNote)
            Me._ProjectNotesTable = Value
        End Set
    End Property
    Private _ProjectNotesTable As tblProjectNote
    Private disposedValue As Boolean = False
    Public Sub New(ByVal NoteTable As tblProjectNote)
        Me.ProjectNotesTable = NoteTable
    End Sub
    Public Sub New()
        ' The parameterless form starts with a new row object for a note that has yet to be
        ' inserted.
        Me.ProjectNotesTable = New tblProjectNote
    End Sub
    Public Property ProjectID As Integer
        Get
            Return ProjectNotesTable.fldProjectNoteProjectID
        End Get
        Set(value As Integer)
            ProjectNotesTable.fldProjectNoteProjectID = value
        End Set
    End Property
    Public Property Text As String
        Get
            Return Utility.nz(ProjectNotesTable.fldProjectNoteText, "")
        End Get
        Set(value As String)
            ProjectNotesTable.fldProjectNoteText = value
        End Set
    End Property
    Public Property Print As Boolean
        Get
            Return Utility.nz(ProjectNotesTable.fldProjectNotePrint, False)
        End Get
        Set(value As Boolean)
            ProjectNotesTable.fldProjectNotePrint = value
        End Set
    End Property
    Public Property NoteDate As Date
        Get
            Return Utility.nz(ProjectNotesTable.fldProjectNoteDate, Utility.NullDate)
        End Get
        Set(value As Date)
            ' Round-tripping through ToShortDateString keeps only the date part, so any time of
            ' day is dropped; for example, 3/5/2024 14:20 is stored as 3/5/2024 00:00.
            ProjectNotesTable.fldProjectNoteDate = CDate(value.ToShortDateString)
        End Set
    End Property
    Public Property NoteTime As Date
        Get
            Return Utility.nz(ProjectNotesTable.fldProjectNoteTime, Utility.NullDate)
        End Get
        Set(value As Date)
            ' Only the time is kept, pinned to 12/30/1899; the short time pattern usually drops
            ' seconds, so 14:20:45 is stored as 12/30/1899 14:20.
            ProjectNotesTable.fldProjectNoteTime = CDate("12/30/1899 " & value.ToShortTimeString)
        End Set
    End Property
    Public Property EmployeeID As Integer
        Get
            Return ProjectNotesTable.fldProjectNoteEmployeeID
        End Get
        Set(value As Integer)
            ProjectNotesTable.fldProjectNoteEmployeeID = value
        End Set
    End Property
    Public Property Estimate() As Boolean
        Get
            Return Utility.nz(ProjectNotesTable.fldProjectNoteEstimate, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectNotesTable.fldProjectNoteEstimate = value
        End Set
    End Property

#Region " IDisposable Support "
    ''' <summary>
    ''' Once this has run, ProjectNotesTable is Nothing, so any property get or set fails; repeated
    ''' calls change nothing further.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' free other state (managed objects).
            Me.ProjectNotesTable = Nothing
            ' free your own state (unmanaged objects).
            ' set large fields to null.
        End If
        Me.disposedValue = True
    End Sub
#End Region

#Region " IDisposable Support "
    ' Visual Basic adds this code to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' do not change this code. Put cleanup code in Dispose(ByVal disposing as Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
