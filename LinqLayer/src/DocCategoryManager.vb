''' <summary>
''' Loads document categories from valTblFileTypes into a list and persists changes through one data
''' context that lives as long as the list. Categories are added, edited through their properties,
''' and then saved. A zero FileTypeID marks a row for insert, while edits to loaded rows rely on the
''' context's change tracking. Disposing disposes each category, empties the list and then disposes
''' the context.
''' </summary>
Public Class DocCategoryManager
    Inherits List(Of DocCategory)
    Implements IDisposable
    ''' <summary>
    ''' The loaded rows stay attached to this context, so Save and Delete must go through the same
    ''' manager that loaded them.
    ''' </summary>
    Dim db As New OfficeToolsDataContext(GetSQLConnectionString)
    Public Sub New()
        For Each cSource In (From c In db.valTblFileTypes Select c)
            Dim d As New DocCategory(cSource)
            Me.Add(d)
        Next
    End Sub
    Public Sub New(ByVal FileTypeID As Integer)
        ' Yields the row whose ID matches, or an empty list for an unknown ID;
        ' Document.CategoryString reads the first item.
        For Each cSource In (From c In db.valTblFileTypes Where c.fldFileTypeID = FileTypeID Select c)
            Dim d As New DocCategory(cSource)
            Me.Add(d)
        Next
    End Sub
    Public Function AddNew() As DocCategory
        Dim d As New DocCategory
        Me.Add(d)
        Return d
    End Function
    Public Sub Save()
        For Each itm As DocCategory In Me
            ' SubmitChanges runs once per item, so N categories mean N submits even when only one
            ' has changed.
            If itm.FileTypeID = 0 Then db.valTblFileTypes.InsertOnSubmit(itm.FileTypeTable)
            db.SubmitChanges()
        Next
    End Sub
    Public Sub Save(ByVal dc As DocCategory)
        If dc.FileTypeID = 0 Then db.valTblFileTypes.InsertOnSubmit(dc.FileTypeTable)
        db.SubmitChanges()
    End Sub
    ''' <summary>
    ''' A category with ID 0 was never stored, so it is only removed from the list.
    ''' </summary>
    Public Sub Delete(ByVal dc As DocCategory)
        If dc.FileTypeID <> 0 Then
            db.valTblFileTypes.DeleteOnSubmit(dc.FileTypeTable)
            db.SubmitChanges()
        End If
        Me.Remove(dc)
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each itm As DocCategory In Me
                itm.Dispose()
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
