' Collects documents, moves each file into a folder tree under the main document-management
' folder, then records it as a row through a LINQ to SQL context owned by the manager.
' MoveDocToDocManagement builds the target folder, picks a free file name and moves the file. Both
' SaveToDocManagement overloads call it, rewrite DocumentPath to the new location and insert the
' document's row. Failures are shown in a message box rather than thrown to the caller.
Imports System.Data.Linq
Public Class NewDocumentManager
    Inherits List(Of Document)
    Implements IDisposable

    ''' <summary>
    ''' One context per manager, shared by every save; Dispose releases it.
    ''' </summary>
    Dim db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)

    Sub New()

    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Documents are disposed and the list cleared before the context is released.
        If Not Me.disposedValue Then
            For Each t In Me
                t.Dispose()
            Next
            Me.Clear()
            db.Dispose()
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

    ''' <summary>
    ''' The document only joins the list; nothing reaches disk or database until
    ''' SaveToDocManagement.
    ''' </summary>
    Public Function AddNew() As Document
        Dim d As Document = New Document
        Me.Add(d)
        Return d
    End Function

    Public Sub SaveToDocManagement()
        ' Each document is handled on its own: a failed move or insert shows its message and the
        ' loop goes on to the next.
        For Each Doc In Me
            Try
                Dim newpath As String = MoveDocToDocManagement(Doc)
                If newpath <> "" Then
                    ' Stored as name#path#; MoveDocToDocManagement reads the middle part back as
                    ' the source path on any later move.
                    Doc.DocumentPath = Doc.FileName & "#" & newpath & "#"
                    If Not Doc.IsMissing Then
                        db.tblDocuments.InsertOnSubmit(Doc.DocumentTable)
                        Try
                            db.SubmitChanges()
                        Catch ex As Exception
                            ' A failed SubmitChanges leaves the insert pending on the shared
                            ' context, so it is withdrawn here; the file itself has already moved
                            ' and stays in its new folder.
                            db.tblDocuments.DeleteOnSubmit(Doc.DocumentTable)
                            MsgBox(ex.Message)
                        End Try

                    End If
                Else
                    ' Missing documents reach this throw, because MoveDocToDocManagement answers
                    ' them with an empty path.
                    Throw New DocumentMoveFailedException("Unable to move file")
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub

    Public Sub SaveToDocManagement(ByVal d As Document)
        Try
            Dim newpath As String = MoveDocToDocManagement(d)
            If newpath <> "" Then
                d.DocumentPath = d.FileName & "#" & newpath & "#"
                If Not d.IsMissing Then
                    db.tblDocuments.InsertOnSubmit(d.DocumentTable)
                    Try
                        db.SubmitChanges()
                    Catch ex As Exception
                        db.tblDocuments.DeleteOnSubmit(d.DocumentTable)
                        MsgBox(ex.Message)
                    End Try

                End If
            Else
                Throw New DocumentMoveFailedException("Unable to move file")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the full new path of the moved file, and changes d.FileName and d.ScanPath along the
    ''' way; errors from folder creation or the move come out as DocumentMoveFailedException.
    ''' </summary>
    Private Function MoveDocToDocManagement(ByRef d As Document) As String
        If d.IsMissing Then
            Return ""
        End If
        'ensures that the directory exists

        Dim mainFolder As String = Utility.GetMainDocManagementFolder()
        If mainFolder.Substring(mainFolder.Length - 1) <> "\" Then
            mainFolder = mainFolder & "\"
        End If

        ' Layout is main\company\year\project\category\ with each empty part left out, e.g.
        ' D:\Docs gains a backslash and, with no project, becomes
        ' D:\Docs\<company>\<year>\<category>\.
        Dim newPath As String = mainFolder & MakeStringPathFriendly(Utility.GetCompanyName(d.ContactID)) & "\"

        If d.YearString <> "" Then
            newPath = newPath & MakeStringPathFriendly(d.YearString) & "\"
        End If

        If d.ProjectString <> "" Then
            newPath = newPath & MakeStringPathFriendly(d.ProjectString) & "\"
        End If

        If d.CategoryString <> "" Then
            newPath = newPath & MakeStringPathFriendly(d.CategoryString) & "\"
        End If

        Try
            Utility.CreateDirectory(newPath)
        Catch ex As Exception
            Throw New DocumentMoveFailedException(ex.Message)
        End Try


        'ensure file has unique name
        'increment until unique name is reached
        Dim fi As New System.IO.FileInfo(newPath & d.FileName)
        If fi.Exists Then
            Dim i As Integer = 0
            ' A clash on scan.pdf tries scan(0), then scan(1) and so on, each with FileExtension
            ' appended, until no file of that name exists in the folder.
            Dim rootName As String = d.FileName.Substring(0, d.FileName.LastIndexOf("."))
            Dim newFileName As String = rootName & "(" & i & ")" & d.FileExtension
            While New System.IO.FileInfo(newPath & newFileName).Exists
                i += 1
                newFileName = rootName & "(" & i & ")" & d.FileExtension
            End While
            d.FileName = newFileName
        End If

        ' ScanPath keeps the target folder without its trailing backslash.
        d.ScanPath = newPath.Substring(0, newPath.Length - 1)

        'newpath contains the directory + the filename at this point
        newPath = newPath & d.FileName

        Dim result As String = ""

        Try
            Dim filename = d.DocumentPath
            If filename.Contains("#") Then
                ' For a DocumentPath such as a.pdf#C:\in\a.pdf# the split gives C:\in\a.pdf;
                ' without a # the whole value is used as the source.
                filename = filename.Split("#")(1)
            End If
            My.Computer.FileSystem.MoveFile(filename, newPath)
            result = newPath
        Catch ex As Exception
            Throw New DocumentMoveFailedException(ex.Message)
        End Try

        Return result
    End Function

End Class
