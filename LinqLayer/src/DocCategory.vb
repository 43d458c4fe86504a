''' <summary>
''' Wraps one valTblFileType row so callers can read and write a document category through typed
''' properties. Every getter passes the row's field through nz, which gives 0, an empty string or
''' False when the value is missing. Every setter writes straight to the row, so changes reach the
''' database only when the data context that owns the row submits them. Disposing only drops the row
''' reference.
''' </summary>
Public Class DocCategory
    Implements IDisposable
    ''' <summary>
    ''' All properties read and write this row, so it must be set before any property is used;
    ''' either constructor sets it. After Dispose it is Nothing, and property access then raises a
    ''' NullReferenceException.
    ''' </summary>
    Property FileTypeTable As valTblFileType
    Property FileTypeID As Integer
        Get
            ' A zero here means the row has no ID yet; DocCategoryManager.Save treats a category
            ' with FileTypeID 0 as new and queues its row for insert.
            Return nz(FileTypeTable.fldFileTypeID, 0)
        End Get
        Set(value As Integer)
            FileTypeTable.fldFileTypeID = value
        End Set
    End Property
    Property Description As String
        Get
            Return nz(FileTypeTable.fldFileTypeDescription, "")
        End Get
        Set(value As String)
            FileTypeTable.fldFileTypeDescription = value
        End Set
    End Property
    Property Current As Boolean
        Get
            Return nz(FileTypeTable.fldCurrent, False)
        End Get
        Set(value As Boolean)
            FileTypeTable.fldCurrent = value
        End Set
    End Property
    Property FileTypeNumber As Integer
        Get
            Return nz(FileTypeTable.fldFileTypeNumber, 0)
        End Get
        Set(value As Integer)
            FileTypeTable.fldFileTypeNumber = value
        End Set
    End Property
    Property ArchiveMonthInterval As Integer
        Get
            Return nz(FileTypeTable.fldDocumentArchiveMonthInterval, 0)
        End Get
        Set(value As Integer)
            FileTypeTable.fldDocumentArchiveMonthInterval = value
        End Set
    End Property
    Property ArchiveYearInterval As Integer
        Get
            Return nz(FileTypeTable.fldDocumentArchiveYearInterval, 0)
        End Get
        Set(value As Integer)
            FileTypeTable.fldDocumentArchiveYearInterval = value
        End Set
    End Property
    ''' <summary>
    ''' Starts with a fresh row that no data context knows about; it reaches the database only when
    ''' DocCategoryManager.Save inserts it.
    ''' </summary>
    Public Sub New()
        FileTypeTable = New valTblFileType
    End Sub
    ''' <summary>
    ''' Wraps a row loaded by DocCategoryManager, so edits go to that row object.
    ''' </summary>
    Public Sub New(ByVal ftTable As valTblFileType)
        FileTypeTable = ftTable
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call clears the row; later calls just set the flag again.
        If Not Me.disposedValue Then
            FileTypeTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
