' Wraps each row of the invoice closing table in an editable object and keeps those objects in a
' list that owns the LINQ to SQL data context. The manager reads every row when it is constructed
' and wraps each one with a back reference to itself. AddNew creates an unsaved wrapper.
' SaveChanges on an item calls the manager's Save, which queues an insert when the ID is 0 and
' then submits. Because items rely on the manager's context, saves and deletes must happen before
' the manager is disposed.
Imports System.ComponentModel
Imports System.Data.Linq
Public Class InvoiceClosing
    Private _ClosingTable As valTblInvoiceClosing
    ''' <summary>
    ''' Both constructors set this; when it is Nothing, SaveChanges does nothing.
    ''' </summary>
    Private _Manager As LinqLayer.InvoiceClosingManager

    Public Sub New(ByRef Manager As LinqLayer.InvoiceClosingManager)
        Me.ClosingTable = New valTblInvoiceClosing
        _Manager = Manager
    End Sub

    Public Sub New(ByRef Manager As LinqLayer.InvoiceClosingManager, ByVal ctable As valTblInvoiceClosing)
        Me.ClosingTable = ctable
        _Manager = Manager
    End Sub

    Public Property ClosingTable() As valTblInvoiceClosing
        Get
            Return _ClosingTable
        End Get
        Set(ByVal value As valTblInvoiceClosing)
            _ClosingTable = value
        End Set
    End Property

    Private Property Manager() As LinqLayer.InvoiceClosingManager
        Get
            Return _Manager
        End Get
        Set(ByVal value As LinqLayer.InvoiceClosingManager)
            _Manager = value
        End Set
    End Property

    Public ReadOnly Property ClosingID() As Integer
        Get
            ' Save and Delete treat a value of 0 here as a row that has not yet been inserted into
            ' the database.
            Return Utility.nz(_ClosingTable.fldInvoiceClosingID, 0)
        End Get
    End Property

    Public Property Title() As String
        Get
            Return Utility.nz(_ClosingTable.fldInvoiceClosingTitle, "(No Title)")
        End Get
        Set(ByVal value As String)
            _ClosingTable.fldInvoiceClosingTitle = value
        End Set
    End Property

    Public Property Closing() As String
        Get
            Return Utility.nz(_ClosingTable.fldInvoiceClosing, "")
        End Get
        Set(ByVal value As String)
            _ClosingTable.fldInvoiceClosing = value
        End Set
    End Property

    Public Sub SaveChanges()
        If _Manager Is Nothing Then Exit Sub

        ' The manager submits every pending change in its data context, not just this item's.
        _Manager.Save(Me)
    End Sub
End Class

Public Class InvoiceClosingManager
    Inherits List(Of InvoiceClosing)
    Implements IDisposable

    ''' <summary>
    ''' Each manager has one context, which tracks every row loaded or inserted through it, so
    ''' setter edits on loaded items reach the database on the next SubmitChanges.
    ''' </summary>
    Private db As OfficeToolsDataContext = New OfficeToolsDataContext(Utility.GetSQLConnectionString())

    Public Sub New()
        Dim tables As Table(Of valTblInvoiceClosing) = db.valTblInvoiceClosings
        Dim q = From x In tables Select x

        For Each ltable As valTblInvoiceClosing In q
            Dim item As New InvoiceClosing(Me, ltable)
            Add(item)
        Next
    End Sub

    Public Function AddNew() As InvoiceClosing
        ' The new row is not attached to the context until Save queues it for insert.
        Dim closing As New InvoiceClosing(Me)
        Add(closing)
        Return closing
    End Function

    Public Sub Save(ByVal closing As InvoiceClosing)
        If closing.ClosingID = 0 Then
            db.valTblInvoiceClosings.InsertOnSubmit(closing.ClosingTable)
        End If

        db.SubmitChanges()
    End Sub

    Public Sub Delete(ByVal closing As InvoiceClosing)

        ' An item with ID 0 was never inserted, so it is only dropped from the list.
        If closing.ClosingID <> 0 Then
            db.valTblInvoiceClosings.DeleteOnSubmit(closing.ClosingTable)
            db.SubmitChanges()
        End If
        Remove(closing)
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
