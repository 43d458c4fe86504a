''' <summary>
''' Payment wraps one tblPayment row and reads and writes its fields through typed properties.
''' PaymentManager loads payments into a list through its own OfficeToolsDataContext, either all of
''' them or those of one contact. AddNew appends an unsaved payment to the list. Save inserts rows
''' whose PaymentID is 0 and submits, and Delete removes a row from the database before removing it
''' from the list. Because inserts and deletes go through the manager's context, a payment should be
''' saved or deleted by the manager that holds it. Disposing the manager disposes each payment,
''' empties the list and releases the context.
''' </summary>
Public Class Payment
    Implements IDisposable
    Private _PaymentTable As tblPayment
    Sub New()
        ' A new row starts with PaymentID 0, which Save takes to mean the row has not been stored
        ' yet.
        PaymentTable = New tblPayment
    End Sub

    Sub New(ByVal pmt As tblPayment)

        PaymentTable = pmt
    End Sub

    Property PaymentTable() As LinqLayer.tblPayment
        Get
            Return _PaymentTable
        End Get
        Set(ByVal value As LinqLayer.tblPayment)
            _PaymentTable = value
        End Set
    End Property

    Property PaymentID() As Integer
        Get
            Return nz(PaymentTable.fldPaymentID, 0)
        End Get
        Set(ByVal value As Integer)
            ' Save treats any nonzero PaymentID as already stored, so setting one on a new payment
            ' makes Save skip InsertOnSubmit for it.
            PaymentTable.fldPaymentID = value
        End Set
    End Property

    Property ContactID() As Integer
        Get
            Return nz(PaymentTable.fldPaymentContactID, 0)
        End Get
        Set(ByVal value As Integer)
            PaymentTable.fldPaymentContactID = value

        End Set
    End Property

    Property Amount() As Double
        Get
            Return nz(PaymentTable.fldPaymentAmount, 0)
        End Get
        Set(ByVal value As Double)
            ' The Double is converted with CDec before it is written to the row.
            PaymentTable.fldPaymentAmount = CDec(value)
        End Set
    End Property

    Property CheckCreditCardNumber() As String
        Get
            Return nz(PaymentTable.fldPaymentCheckCreditCardNumber, "")
        End Get
        Set(ByVal value As String)
            PaymentTable.fldPaymentCheckCreditCardNumber = value
        End Set
    End Property

    Property PaymentTypeID() As Integer
        Get
            Return nz(PaymentTable.fldPaymentTypeID, 0)
        End Get
        Set(ByVal value As Integer)
            PaymentTable.fldPaymentTypeID = value
        End Set
    End Property

    Property PaymentDate() As Date
        Get
            ' Falls back to NullDate when the row has no payment date.
            Return nz(PaymentTable.fldPaymentDate, NullDate)
        End Get
        Set(ByVal value As Date)
            PaymentTable.fldPaymentDate = value
        End Set
    End Property

    Property Note() As String
        Get
            Return nz(PaymentTable.fldPaymentNote, "")
        End Get
        Set(ByVal value As String)
            PaymentTable.fldPaymentNote = value
        End Set
    End Property

    Property Deposited() As Boolean
        Get
            Return nz(PaymentTable.fldPaymentDeposited, False)

        End Get
        Set(ByVal value As Boolean)
            PaymentTable.fldPaymentDeposited = value
        End Set
    End Property

    Property ProjectID() As Integer
        Get
            Return nz(PaymentTable.fldPaymentProjectID, 0)
        End Get
        Set(ByVal value As Integer)
            PaymentTable.fldPaymentProjectID = value
        End Set
    End Property

    Property Credit() As Boolean

        Get
            Return nz(PaymentTable.fldPaymentCredit, False)
        End Get
        Set(ByVal value As Boolean)
            PaymentTable.fldPaymentCredit = value
        End Set
    End Property

    Property Retainer() As Boolean
        Get
            Return nz(PaymentTable.fldPaymentRetainer, False)
        End Get
        Set(ByVal value As Boolean)
            PaymentTable.fldPaymentRetainer = value
        End Set
    End Property


    Property AddedToQB() As Boolean
        Get
            Return nz(PaymentTable.fldAddedToQB, False)
        End Get
        Set(ByVal value As Boolean)
            PaymentTable.fldAddedToQB = value
        End Set
    End Property

    Property QBID() As String
        Get
            Return nz(PaymentTable.fldQBID, "")
        End Get
        Set(ByVal value As String)
            PaymentTable.fldQBID = value
        End Set
    End Property

    Property QBHide() As Boolean
        Get
            Return nz(PaymentTable.fldQBHide, False)
        End Get
        Set(ByVal value As Boolean)
            PaymentTable.fldQBHide = value
        End Set
    End Property

    Property QBErrorDescription() As String
        Get
            Return nz(PaymentTable.fldQBErrorDescription, "")
        End Get
        Set(ByVal value As String)
            PaymentTable.fldQBErrorDescription = value
        End Set
    End Property

    Property Audit() As String
        Get
            Return nz(PaymentTable.fldAudit, "")
        End Get
        Set(ByVal value As String)
            PaymentTable.fldAudit = value
        End Set
    End Property

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Disposal only drops the reference to the row; the row itself stays with the context
            ' that loaded it.
            Me.PaymentTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable overloads of this method.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

Public Class PaymentManager
    Inherits System.Collections.Generic.List(Of Payment)
    Implements IDisposable

    ''' <summary>
    ''' The context is created when the field is initialised, before either constructor's query runs
    ''' against db.
    ''' </summary>
    Private db As New OfficeToolsDataContext(GetSQLConnectionString), disposedValue As Boolean = False

    Sub New()
        MyBase.New()
        For Each tblPmt In (From x In db.tblPayments Select x)
            Dim pmt As New Payment(tblPmt)
            Me.Add(pmt)
        Next
    End Sub

    Sub New(ByVal ContactID As Integer)
        MyBase.New()
        ' Only payments whose contact field equals ContactID are loaded; an unmatched ID gives an
        ' empty list.
        For Each tp In (From x In db.tblPayments Where x.fldPaymentContactID = ContactID)
            Dim pmt As New Payment(tp)
            Me.Add(pmt)
        Next


    End Sub

    ''' <summary>
    ''' The new payment exists only in the list until Save or Save(pmt) inserts it.
    ''' </summary>
    Function AddNew() As Payment
        Dim tpmt As New Payment

        Me.Add(tpmt)
        Return tpmt
    End Function

    Sub Save()
        For Each pmt As Payment In Me
            If pmt.PaymentID = 0 Then
                db.tblPayments.InsertOnSubmit(pmt.PaymentTable)
            End If
            ' SubmitChanges runs once per payment inside the loop, so if a later submit fails, the
            ' payments submitted before it are already stored.
            db.SubmitChanges()

        Next
    End Sub

    Sub Save(ByVal pmt As Payment)
        ' Inserts only when PaymentID is 0, then submits every change pending on db.
        If pmt.PaymentID = 0 Then
            db.tblPayments.InsertOnSubmit(pmt.PaymentTable)
        End If
        db.SubmitChanges()
    End Sub

    Sub Delete(ByVal pmt As Payment)
        ' The row is deleted in the database first, and the payment is removed from the list only
        ' if SubmitChanges returns without throwing.
        db.tblPayments.DeleteOnSubmit(pmt.PaymentTable)
        db.SubmitChanges()
        Me.Remove(pmt)
    End Sub

    Function GetAppliedPayments(ByVal ContactID As Integer) As Double

    End Function

    Function GetPayments(ByVal ContactID As Integer) As Double

    End Function

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Each payment is disposed, which drops its row, before the list is cleared and the
            ' context is released.
            For Each p As Payment In Me
                p.Dispose()
            Next
            Me.Clear()
            Me.db.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable overloads of this method.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
