' Holds invoice heading rows for editing through wrapper objects, collected in a list that owns
' the LINQ to SQL data context. Constructing the manager loads every row and wraps each one with a
' back reference to the manager. AddNew returns an unsaved wrapper. An item's SaveChanges hands
' itself to the manager's Save, which queues an insert when the ID is 0 and then submits. Because
' items use the manager's context, they must be saved or deleted before the manager is disposed.
Imports System.ComponentModel
Imports System.Data.Linq
Public Class InvoiceHeading
    Private _HeadingTable As valTblInvoiceHeading
    Private _Manager As LinqLayer.InvoiceHeadingManager

    Public Sub New(ByRef Manager As LinqLayer.InvoiceHeadingManager)
        Me.HeadingTable = New valTblInvoiceHeading
        _Manager = Manager
    End Sub

    Public Sub New(ByRef Manager As LinqLayer.InvoiceHeadingManager, ByVal ctable As valTblInvoiceHeading)
        Me.HeadingTable = ctable
        _Manager = Manager
    End Sub

    Public Property HeadingTable() As valTblInvoiceHeading
        Get
            Return _HeadingTable
        End Get
        Set(ByVal value As valTblInvoiceHeading)
            _HeadingTable = value
        End Set
    End Property

    Private Property Manager() As LinqLayer.InvoiceHeadingManager
        Get
            Return _Manager
        End Get
        Set(ByVal value As LinqLayer.InvoiceHeadingManager)
            _Manager = value
        End Set
    End Property

    Public ReadOnly Property HeadingID() As Integer
        Get
            ' Save and Delete read a 0 here as a heading that has not been inserted yet.
            Return Utility.nz(_HeadingTable.fldInvoiceHeadingID, 0)
        End Get
    End Property

    Public Property Title() As String
        Get
            Return Utility.nz(_HeadingTable.fldInvoiceHeadingTitle, "(No Title)")
        End Get
        Set(ByVal value As String)
            _HeadingTable.fldInvoiceHeadingTitle = value
        End Set
    End Property

    Public Property Heading() As String
        Get
            Return Utility.nz(_HeadingTable.fldInvoiceHeading, "")
        End Get
        Set(ByVal value As String)
            _HeadingTable.fldInvoiceHeading = value
        End Set
    End Property

    Public Sub SaveChanges()
        ' An item built with a Nothing manager cannot save, so this returns without doing
        ' anything.
        If _Manager Is Nothing Then Exit Sub

        _Manager.Save(Me)
    End Sub
End Class

Public Class InvoiceHeadingManager
    Inherits List(Of InvoiceHeading)
    Implements IDisposable

    ''' <summary>
    ''' The context tracks each row enumerated or inserted through it, and any later SubmitChanges
    ''' sends the edits made by the Title and Heading setters.
    ''' </summary>
    Private db As OfficeToolsDataContext = New OfficeToolsDataContext(Utility.GetSQLConnectionString())

    Public Sub New()
        Dim tables As Table(Of valTblInvoiceHeading) = db.valTblInvoiceHeadings
        Dim q = From x In tables Select x

        ' Enumerating the query runs it against the database once, during construction; the list
        ' is not refreshed afterwards.
        For Each ltable As valTblInvoiceHeading In q
            Dim item As New InvoiceHeading(Me, ltable)
            Add(item)
        Next
    End Sub

    Public Function AddNew() As InvoiceHeading
        Dim closing As New InvoiceHeading(Me)
        Add(closing)
        Return closing
    End Function

    Public Sub Save(ByVal heading As InvoiceHeading)
        If heading.HeadingID = 0 Then
            db.valTblInvoiceHeadings.InsertOnSubmit(heading.HeadingTable)
        End If

        ' SubmitChanges writes all pending changes in the context, including edits to other loaded
        ' headings.
        db.SubmitChanges()
    End Sub

    Public Sub Delete(ByVal heading As InvoiceHeading)

        If heading.HeadingID <> 0 Then
            db.valTblInvoiceHeadings.DeleteOnSubmit(heading.HeadingTable)
            db.SubmitChanges()
        End If
        ' The item is removed from the list whether or not a database row was deleted.
        Remove(heading)
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                db.Dispose()
            End If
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

#End Region

End Class
