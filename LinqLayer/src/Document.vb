' Wraps one tblDocument row as a document record and adds display values derived from the file on
' disk and from lookups. Stored fields are exposed through properties that read through nz, giving
' 0, an empty string, False or NullDate when a value is missing, and that write straight to the
' row. DocumentPath may hold segments separated by '#'; IsMissing, IconImage and ModifiedString
' all use the second segment as the file path. CategoryString, ProjectString and StaffString run
' their lookups again each time they are read, so reading them for many documents repeats that
' work.
Imports IO = System.IO
Imports System.IO
Public Class Document
    Implements IDisposable
    Private _DocTable As tblDocument
    Property DocumentTable As tblDocument
        Get
            Return _DocTable
        End Get
        Set(value As tblDocument)
            _DocTable = value
        End Set
    End Property
    ''' <summary>
    ''' True only when the resolved path names no existing file. Any exception while resolving the
    ''' path gives False, so a malformed path counts as present.
    ''' </summary>
    ReadOnly Property IsMissing As Boolean
        Get
            Try
                Dim Path As String = DocumentPath
                ' Split('#')(1) takes the second segment; for 'label#C:\docs\a.doc#extra' the path
                ' checked is 'C:\docs\a.doc'.
                If Path.Contains("#") Then Path = Path.Split("#"c)(1)
                Dim File As IO.FileInfo = New IO.FileInfo(Path)
                If File.Exists Then
                    Return False
                Else
                    Return True
                End If

            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Read-only because the database assigns the ID on insert. A value of 0 means the document is
    ''' unsaved, which DocumentManager.Save uses to decide on an insert.
    ''' </summary>
    ReadOnly Property DocumentID As Integer
        Get
            Return nz(DocumentTable.fldDocumentID, 0)
        End Get
    End Property
    ''' <summary>
    ''' Backed by the company ID column; DocumentManager's contact constructor filters on that same
    ''' column.
    ''' </summary>
    Property ContactID As Integer
        Get
            Return nz(DocumentTable.fldDocumentCompanyID, 0)
        End Get
        Set(value As Integer)
            DocumentTable.fldDocumentCompanyID = value
        End Set
    End Property
    Property DocumentDate As Date
        Get
            Return nz(DocumentTable.fldDocumentDate, NullDate)
        End Get
        Set(value As Date)
            DocumentTable.fldDocumentDate = value
        End Set
    End Property
    Property EmployeeID As Integer
        Get
            Return nz(DocumentTable.fldDocumentStaffID, 0)
        End Get
        Set(value As Integer)
            DocumentTable.fldDocumentStaffID = value
        End Set
    End Property
    Property DeliveryID As Integer
        Get
            Return nz(DocumentTable.fldDocumentDeliveryID, 0)
        End Get
        Set(value As Integer)
            DocumentTable.fldDocumentDeliveryID = value
        End Set
    End Property
    Property DocumentPrivate As Boolean
        Get
            Return nz(DocumentTable.fldDocumentPrivate, False)
        End Get
        Set(value As Boolean)
            DocumentTable.fldDocumentPrivate = value
        End Set
    End Property
    Property DocumentPath As String
        Get
            Return nz(DocumentTable.fldDocumentPath, "")
        End Get
        Set(value As String)
            DocumentTable.fldDocumentPath = value
        End Set
    End Property
    Property Note As String
        Get
            Return nz(DocumentTable.fldDocumentNote, "")
        End Get
        Set(value As String)
            DocumentTable.fldDocumentNote = value
        End Set
    End Property
    Property ProjectID As Integer
        Get
            Return nz(DocumentTable.fldDocumentProjectID, 0)
        End Get
        Set(value As Integer)
            DocumentTable.fldDocumentProjectID = value
        End Set
    End Property
    Property FileType As String
        Get
            Return nz(DocumentTable.fldDocumentFileType, "")
        End Get
        Set(value As String)
            DocumentTable.fldDocumentFileType = value
        End Set
    End Property
    Property AccessedDate As Date
        Get
            Return nz(DocumentTable.fldDocumentAccessedDate, NullDate)
        End Get
        Set(value As Date)
            DocumentTable.fldDocumentAccessedDate = value
        End Set
    End Property
    Property ModifiedDate As Date
        Get
            Return nz(DocumentTable.fldDocumentModifiedDate, NullDate)
        End Get
        Set(value As Date)
            DocumentTable.fldDocumentModifiedDate = value
        End Set
    End Property
    Property FileTypeID As Integer
        Get
            Return nz(DocumentTable.fldDocumentFileTypeID, 0)
        End Get
        Set(value As Integer)
            DocumentTable.fldDocumentFileTypeID = value
        End Set
    End Property
    Property FileName As String
        Get
            Return nz(DocumentTable.fldDocumentFileName, "")
        End Get
        Set(value As String)
            DocumentTable.fldDocumentFileName = value
        End Set
    End Property
    Property FileExtension As String
        Get
            Return nz(DocumentTable.fldDocumentFileExtension, "")
        End Get
        Set(value As String)
            DocumentTable.fldDocumentFileExtension = value
        End Set
    End Property
    Property SentToTimeCard As Boolean
        Get
            Return nz(DocumentTable.fldSentToTimeCard, False)
        End Get
        Set(value As Boolean)
            DocumentTable.fldSentToTimeCard = value
        End Set
    End Property
    Property ScanPath As String
        Get
            Return nz(DocumentTable.fldDocumentScanPath, "")
        End Get
        Set(value As String)
            DocumentTable.fldDocumentScanPath = value
        End Set
    End Property
    Property ActionDate As Date
        Get
            Return nz(DocumentTable.fldDocumentActionDate, NullDate)
        End Get
        Set(value As Date)
            DocumentTable.fldDocumentActionDate = value
        End Set
    End Property
    Property ArchiveDate As Date
        Get
            Return nz(DocumentTable.fldDocumentArchiveDate, NullDate)
        End Get
        Set(value As Date)
            DocumentTable.fldDocumentArchiveDate = value
        End Set
    End Property
    Property AssignedStaffID As Integer
        Get
            Return nz(DocumentTable.fldDocumentAssignedStaffID, 0)
        End Get
        Set(value As Integer)
            DocumentTable.fldDocumentAssignedStaffID = value
        End Set
    End Property
    Property Year As Integer
        Get
            Return nz(DocumentTable.fldDocumentYear, 0)
        End Get
        Set(value As Integer)
            DocumentTable.fldDocumentYear = value
        End Set
    End Property
    Property OutlookEntryID As String
        Get
            Return nz(DocumentTable.fldOutlookEntryID, "")
        End Get
        Set(value As String)
            DocumentTable.fldOutlookEntryID = value
        End Set
    End Property
    Property UploadDate As Date
        Get
            Return nz(DocumentTable.UploadDate, NullDate)
        End Get
        Set(value As Date)
            DocumentTable.UploadDate = value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new DocCategoryManager, with its own data context, on every read and returns the
    ''' description of the first matching category. An unknown or zero FileTypeID gives an empty
    ''' string.
    ''' </summary>
    ReadOnly Property CategoryString As String
        Get
            Dim dm As New DocCategoryManager(FileTypeID)
            If dm.Count > 0 Then
                Return dm.Item(0).Description
            Else
                Return ""
            End If
        End Get
    End Property
    ReadOnly Property ProjectString As String
        Get
            ' Only positive project IDs are looked up; 0 or a negative ID gives an empty string
            ' without a query.
            If ProjectID > 0 Then
                Return GetProjectDescription(ProjectID)
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gives the file's associated shell icon as a bitmap, or Nothing when the file does not exist
    ''' or any step throws. ToBitmap makes a separate bitmap, so the Using block can dispose the
    ''' Icon before the image is returned.
    ''' </summary>
    ReadOnly Property IconImage As Drawing.Image
        Get
            Try
                Dim fi As FileInfo
                If DocumentPath.Contains("#") Then
                    fi = New FileInfo(DocumentPath.Split("#"c)(1))
                Else
                    fi = New FileInfo(DocumentPath)
                End If
                If Not fi.Exists Then Return Nothing
                Using ic As Drawing.Icon = Drawing.Icon.ExtractAssociatedIcon(fi.FullName)
                    Return ic.ToBitmap
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
    End Property
    Property YearString As String
        Get
            ' Comparing an Integer with Nothing compares it with 0, so a year of 0 shows as an
            ' empty string. Any other value is converted implicitly to its digits.
            If Me.Year <> Nothing Then
                Return Me.Year
            Else
                Return ""
            End If
        End Get
        Set(value As String)
            ' Text that CInt cannot convert, including an empty string, throws, and the empty
            ' Catch leaves Year unchanged. CInt rounds to even, so '3.5' gives 4 and '2.5' gives
            ' 2.
            Try
                Dim NewYear As Integer = CInt(value)
                Year = NewYear
            Catch ex As Exception

            End Try
        End Set
    End Property
    ReadOnly Property StaffString As String
        Get
            ' Looks up the initials again on every read.
            Return GetStaffInitials(EmployeeID)
        End Get
    End Property
    ''' <summary>
    ''' Checks IsMissing first, then resolves the path again and formats the file's last write time
    ''' as month/day/two-digit year. In this format the '/' becomes the current culture's date
    ''' separator. The second Exists check covers a file that disappears between the two checks.
    ''' </summary>
    ReadOnly Property ModifiedString As String
        Get
            If IsMissing Then Return "(Missing)"
            Dim fl As String = DocumentPath
            If fl.Contains("#") Then fl = fl.Split("#"c)(1)
            Dim fi As New IO.FileInfo(fl)
            If fi.Exists Then
                Return fi.LastWriteTime.ToString("MM/dd/yy")
            Else
                Return "(Missing)"
            End If
        End Get
    End Property
#Region " Public "
    ''' <summary>
    ''' Starts with a new row that is stored only when a DocumentManager saves it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        DocumentTable = New tblDocument
    End Sub
    ''' <summary>
    ''' Wraps a row loaded by DocumentManager, so edits go to that row object.
    ''' </summary>
    Public Sub New(ByVal doc As tblDocument)
        MyBase.New()
        DocumentTable = doc
    End Sub
#End Region
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call clears the row reference; after that every property access fails.
        If Not Me.disposedValue Then
            DocumentTable = Nothing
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
