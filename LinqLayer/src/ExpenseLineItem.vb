''' <summary>
''' Wraps one tblTimeCardExpense row and exposes its columns as typed properties. Each getter passes
''' its column and a default (0 or an empty string) to nz. Each setter writes straight to the row
''' object. ExpenseLineItemManager builds these wrappers from queried rows and disposes them. After
''' Dispose the row reference is gone, so the properties can no longer be used.
''' </summary>
Public Class ExpenseLineItem
    Implements IDisposable
    Private _TimeCardExpenseTable As tblTimeCardExpense
    ''' <summary>
    ''' Only callers set or read this flag; none of the column setters below change it.
    ''' </summary>
    Private _HasChanged = False

    ''' <summary>
    ''' Keeps the given row object itself, so property writes change that same row, including one
    ''' still tracked by the data context it came from.
    ''' </summary>
    Sub New(ByVal TCExpense As tblTimeCardExpense)
        Me.TimeCardExpenseTable = TCExpense
    End Sub

    Sub New()
        ' Starts from a new, empty row that is not attached to any data context here.
        Me.TimeCardExpenseTable = New tblTimeCardExpense
    End Sub

    Private Property TimeCardExpenseTable() As tblTimeCardExpense
        Get
            Return Me._TimeCardExpenseTable
        End Get
        Set(ByVal value As tblTimeCardExpense)
            Me._TimeCardExpenseTable = value
        End Set
    End Property

    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the row's key column; the setter writes it without any check against existing rows.
    ''' </summary>
    Public Property TCExpenseID() As Integer
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseID, 0)
        End Get
        Set(ByVal value As Integer)
            Me._TimeCardExpenseTable.fldTCExpenseID = value
        End Set
    End Property

    Public Property TimeCardID() As Integer
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseTimeCardID, 0)
        End Get
        Set(ByVal value As Integer)
            Me._TimeCardExpenseTable.fldTCExpenseTimeCardID = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseDesc, "")
        End Get
        Set(ByVal value As String)
            Me._TimeCardExpenseTable.fldTCExpenseDesc = value
        End Set
    End Property

    Public Property Amount() As Decimal
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseAmount, 0)
        End Get
        Set(ByVal value As Decimal)
            Me._TimeCardExpenseTable.fldTCExpenseAmount = value
        End Set
    End Property

    Public Property ExpenseCodeID() As Integer
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseCodeID, 0)
        End Get
        Set(ByVal value As Integer)
            Me._TimeCardExpenseTable.fldTCExpenseCodeID = value
        End Set
    End Property

    ''' <summary>
    ''' The getter passes 0 as its default even though the property is Boolean.
    ''' </summary>
    Public Property Billable() As Boolean
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseBillable, 0)
        End Get
        Set(ByVal value As Boolean)
            Me._TimeCardExpenseTable.fldTCExpenseBillable = value
        End Set
    End Property

    Public Property Reimburse() As Boolean
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseReimburse, 0)
        End Get
        Set(ByVal value As Boolean)
            Me._TimeCardExpenseTable.fldTCExpenseReimburse = value
        End Set
    End Property

    Public Property InvoiceCodeID() As Integer
        Get
            Return nz(Me._TimeCardExpenseTable.fldTCExpenseInvoiceCodeID, 0)
        End Get
        Set(ByVal value As Integer)
            Me._TimeCardExpenseTable.fldTCExpenseInvoiceCodeID = value
        End Set
    End Property

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call clears the row reference; the row object itself is not disposed, and
        ' later calls just set the flag again.
        If Not Me.disposedValue Then
            ' Any property read or write after this throws NullReferenceException, because each
            ' accessor dereferences the row.
            Me.TimeCardExpenseTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime that this instance needs no finalizer work.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
End Class
