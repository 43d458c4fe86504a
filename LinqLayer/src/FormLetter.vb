' Wraps one tblFormLetter row as a form letter whose text, font, letterhead and type settings are
' read and written through properties, each setter storing into the row and raising HasChanged.
' The signature graphic lives outside the row, as a PNG under an Images folder beside the
' application, named from the letter's ID. A read stream on that file is held open between reads
' and writes, and Dispose closes it. A private routine can also write image bytes into the
' database row through a parameterized UPDATE.
Imports System.Drawing

Public Class FormLetter
    Implements IDisposable
    ''' <summary>
    ''' A new letter starts with an empty row and HasChanged already True, so it counts as changed
    ''' before any property is assigned.
    ''' </summary>
    Public Sub New(ByVal Manager As FormLetterManager)
        _table = New tblFormLetter()
        Me.MyManager = Manager
        HasChanged = True
    End Sub
    ''' <summary>
    ''' Wraps an existing row, and HasChanged stays False until a setter runs.
    ''' </summary>
    Public Sub New(ByVal Manager As FormLetterManager, ByVal table As tblFormLetter)
        _table = table
        MyManager = Manager
    End Sub

#Region "Fields / Properties"
    Private _table As tblFormLetter
    Private _HasChanged As Boolean = False
    Private _Manager As FormLetterManager
    Property MyManager() As FormLetterManager
        Get
            Return _Manager
        End Get
        Set(ByVal value As FormLetterManager)
            _Manager = value
        End Set
    End Property

    Property FormLetterTable() As tblFormLetter
        Get
            Return _table
        End Get
        Set(ByVal value As tblFormLetter)
            _table = value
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

    ''' <summary>
    ''' Stored in the row as its number; Nz is given Project (3) as the fallback when the type is
    ''' read.
    ''' </summary>
    Public Enum Form_Letter_Type
        Appointment = 1
        Client_Services = 2
        Project = 3
    End Enum

    ''' <summary>
    ''' The setter body is empty, so the ID comes only from the row, with 0 as the Nz fallback. An
    ''' ID of 0 makes both the graphic getter and SaveImage stop early.
    ''' </summary>
    Property FormLetterID() As Integer
        Get
            Return Nz(_table.fldFormLetterID, 0)
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Property Title() As String
        Get
            Return Nz(_table.fldFormLetterTitle, "")
        End Get
        Set(ByVal value As String)
            _table.fldFormLetterTitle = value
            HasChanged = True
        End Set
    End Property

    Property Body() As String
        Get
            Return Nz(_table.fldFormLetterBody, "")
        End Get
        Set(ByVal value As String)
            _table.fldFormLetterBody = value
            HasChanged = True
        End Set
    End Property

    Property Closing() As String
        Get
            Return Nz(_table.fldFormLetterClosing, "")
        End Get
        Set(ByVal value As String)
            _table.fldFormLetterClosing = value
            HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Nz is given 11 here and "Arial" below as the fallback font size and face.
    ''' </summary>
    Property FontSize() As Integer
        Get
            Return Nz(_table.fldFormLetterFontSize, 11)
        End Get
        Set(ByVal value As Integer)
            _table.fldFormLetterFontSize = value
            HasChanged = True
        End Set
    End Property

    Property FontType() As String
        Get
            Return Nz(_table.fldFormLetterFontType, "Arial")
        End Get
        Set(ByVal value As String)
            _table.fldFormLetterFontType = value
            HasChanged = True
        End Set
    End Property

    Property Signature() As String
        Get
            Return Nz(_table.fldFormLetterSignature, "")
        End Get
        Set(ByVal value As String)
            _table.fldFormLetterSignature = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Shared by the graphic getter, its setter and Dispose. It stays open after the first
    ''' successful read or any write.
    ''' </summary>
    Private ImageStream As System.IO.Stream
    Property SignatureGraphic() As System.Drawing.Bitmap
        Get
            Try
                ' With ID 0 the getter returns Nothing rather than a bitmap.
                If FormLetterID = 0 Then
                    Return Nothing
                End If
                If ImageStream Is Nothing Then
                    Dim dir_s As String = My.Application.Info.DirectoryPath
                    Dim dir_info As New System.IO.DirectoryInfo(dir_s & "\Images")
                    If Not dir_info.Exists() Then
                        dir_info.Create()
                    End If
                    ' For ID 42 this is the application folder plus \Images\fl42.png; the setter
                    ' builds the same path.
                    Dim file_s As New System.IO.FileInfo(dir_info.FullName & "\fl" & FormLetterID & ".png")
                    If file_s.Exists Then
                        ImageStream = file_s.OpenRead()
                        Dim img As Image = Image.FromStream(ImageStream)
                        Return img
                    End If

                    ' With no file yet, a blank 1x1 bitmap is returned and ImageStream stays
                    ' Nothing, so the next read checks for the file again.
                    Return New Bitmap(1, 1)
                Else
                    ' Later reads decode again from the stream kept open by the first read, not
                    ' from a fresh open of the file, rewound to its start.
                    ImageStream.Position = 0
                    Dim img As Image = Image.FromStream(ImageStream)
                    Return img
                End If


            Catch ex As Exception
                ' Any failure while locating or decoding the file also yields a 1x1 bitmap.
                Return New Bitmap(1, 1)
            End Try
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            ' The held stream is closed first, because the open read handle would otherwise keep
            ' the file from being deleted and rewritten.
            If ImageStream IsNot Nothing Then
                ImageStream.Close()
            End If
            Dim dir_s As String = My.Application.Info.DirectoryPath
            Dim dir_info As New System.IO.DirectoryInfo(dir_s & "\Images")
            If Not dir_info.Exists() Then
                dir_info.Create()
            End If
            Dim file_s As New System.IO.FileInfo(dir_info.FullName & "\fl" & FormLetterID & ".png")
            If file_s.Exists Then
                file_s.Delete()
            End If
            value.Save(file_s.FullName, System.Drawing.Imaging.ImageFormat.Png)
            ' Reopening on the new file means the next read rewinds this stream and decodes the
            ' fresh image.
            ImageStream = file_s.OpenRead()

        End Set
    End Property

    Property PrintOnLetterhead() As Boolean
        Get
            Return Nz(_table.fldFormLetterPrintOnLetterhead, False)
        End Get
        Set(ByVal value As Boolean)
            _table.fldFormLetterPrintOnLetterhead = value
            HasChanged = True
        End Set
    End Property

    Property UseLetterheadGraphic() As Boolean
        Get
            Return Nz(_table.fldFormLetterUseLetterheadGraphic, False)
        End Get
        Set(ByVal value As Boolean)
            _table.fldFormLetterUseLetterheadGraphic = value
            HasChanged = True
        End Set
    End Property

    Property FormLetterType() As Form_Letter_Type
        Get
            Return Nz(_table.fldFormLetterType, Form_Letter_Type.Project)
        End Get
        Set(ByVal value As Form_Letter_Type)
            _table.fldFormLetterType = value
            HasChanged = True
        End Set
    End Property

    Property UseStaffSignatures() As Boolean
        Get
            Return Nz(_table.fldFormLetterUseStaffSignatures, False)
        End Get
        Set(ByVal value As Boolean)
            _table.fldFormLetterUseStaffSignatures = value
            HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Skips null bytes and letters with ID 0. Database errors are shown in a message box, with the
    ''' command and connection disposed either way; errors outside that inner block are swallowed.
    ''' </summary>
    Private Sub SaveImage(ByVal img() As Byte)
        Try
            If img Is Nothing Then Exit Sub
            If FormLetterID = 0 Then Exit Sub
            Dim cnString As String = GetSQLConnectionString()
            Dim cn As New SqlClient.SqlConnection(cnString)
            ' The bytes and ID travel as parameters rather than in the SQL text, with the picture
            ' sent as SqlDbType.Image.
            Dim sSQL As String = "UPDATE tblFormLetters SET fldFormLetterSignatureGraphic = @pic WHERE fldFormLetterID = @flid"
            Dim cm As New SqlClient.SqlCommand(sSQL, cn)
            Dim p_pic As New SqlClient.SqlParameter("@pic", SqlDbType.Image)
            p_pic.Value = img
            cm.Parameters.Add(p_pic)
            Dim p_flid As New SqlClient.SqlParameter("@flid", SqlDbType.Int)
            p_flid.Value = FormLetterID
            cm.Parameters.Add(p_flid)
            Try
                cn.Open()
                cm.ExecuteNonQuery()
                cn.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                cm.Dispose()
                cn.Dispose()
            End Try

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call has any effect, and the stream is closed only when disposing is
        ' True.
        If Not Me.disposedValue Then
            If disposing AndAlso ImageStream IsNot Nothing Then
                ImageStream.Close()
                ImageStream = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Cleanup has already run, so the runtime is told not to finalize this object.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
