''' <summary>
''' Loads document records from tblDocuments, either all of them or those for one contact, into a
''' list backed by one data context, and saves or deletes through that context. The AddFilter
''' overloads narrow the loaded list in memory by removing items that do not match. They do not
''' touch the database, and successive calls combine, so each call keeps only items matching every
''' filter applied so far. Disposing disposes each document, empties the list and then disposes the
''' context.
''' </summary>
Public Class DocumentManager
    Inherits List(Of Document)
    Implements IDisposable


    ''' <summary>
    ''' The loaded rows stay attached to this context, so saving or deleting a document must go
    ''' through the manager that loaded it.
    ''' </summary>
    Dim db As New OfficeToolsDataContext(GetSQLConnectionString)
#Region " Public "
    Public Sub New()
        MyBase.New()
        For Each dSource In (From d In db.tblDocuments Select d)
            Me.Add(New Document(dSource))
        Next
    End Sub

    Public Sub New(ByVal ContactID As Integer)
        MyBase.New()
        For Each dSource In (From d In db.tblDocuments Where d.fldDocumentCompanyID = ContactID Select d)
            Me.Add(New Document(dSource))
        Next
    End Sub
    ''' <summary>
    ''' Throws FileNotFoundException when the file does not exist; otherwise it adds and returns a
    ''' blank Document. With no declared return type, the function returns Object.
    ''' </summary>
    Public Function AddNew(ByVal File As IO.FileInfo)
        If Not File.Exists Then Throw New IO.FileNotFoundException
        Dim d As New Document
        Me.Add(d)
        Return d
    End Function

    Public Sub Save()
        For Each itm As Document In Me
            ' A row with ID 0 is queued for insert; SubmitChanges runs once per item, so every
            ' item costs one submit.
            If itm.DocumentID = 0 Then db.tblDocuments.InsertOnSubmit(itm.DocumentTable)
            db.SubmitChanges()
        Next
    End Sub

    Public Sub Save(ByVal doc As Document)
        If doc.DocumentID = 0 Then db.tblDocuments.InsertOnSubmit(doc.DocumentTable)
        db.SubmitChanges()
    End Sub

    Public Sub Delete(ByVal doc As Document)
        ' A document with ID 0 was never stored, so it is only removed from the list.
        If doc.DocumentID <> 0 Then
            db.tblDocuments.DeleteOnSubmit(doc.DocumentTable)
            db.SubmitChanges()
        End If
        Me.Remove(doc)
    End Sub

    Public Sub AddFilter(ByVal Proj As Project)
        ' RemoveAll deletes items for which the lambda returns True, so only documents of the
        ' given project remain.
        Me.RemoveAll(Function(itm) If(itm.ProjectID = Proj.ProjectID, False, True))
    End Sub
    Public Sub AddFilter(ByVal Category As DocCategory)
        Me.RemoveAll(Function(itm) If(itm.FileTypeID = Category.FileTypeID, False, True))
    End Sub
    Public Sub AddFilter(ByVal Year As Integer)
        ' Only documents with exactly this Year remain, so a filter on 0 keeps just documents
        ' whose year is 0.
        Me.RemoveAll(Function(itm) If(itm.Year = Year, False, True))
    End Sub
    Public Sub AddFilter(ByVal Staff As Employee)
        Me.RemoveAll(Function(itm) If(itm.EmployeeID = Staff.EmployeeID, False, True))
    End Sub
    Public Sub AddFilter(ByVal Search As String, ByVal Extension As Boolean)
        ' When Extension is True, keeps items whose extension equals Search ignoring case;
        ' otherwise keeps items whose file name contains Search, so 'rep' keeps 'Report.docx' and
        ' 'prep.txt'.
        If Extension Then
            Me.RemoveAll(Function(itm) If(itm.FileExtension.ToUpper = Search.ToUpper, False, True))
        Else
            Me.RemoveAll(Function(itm) If(itm.FileName.ToUpper.Contains(Search.ToUpper), False, True))
        End If
    End Sub

#End Region


    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Each document drops its row, then the context is disposed; later Save or Delete calls
        ' then fail.
        If Not Me.disposedValue Then
            For Each doc As Document In Me
                doc.Dispose()
            Next
            Me.Clear()
            db.Dispose()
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
