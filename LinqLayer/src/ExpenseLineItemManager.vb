' Loads the expense items for one time card, or for every time card on an invoice, into this list
' as ExpenseLineItem wrappers over rows from a data context the list owns. The constructor picks
' the source by ItemIDType, and both paths query rows through GetExpenses, once per time card.
' Dispose first disposes each item, then empties the list, then disposes the context.
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient


Public Class ExpenseLineItemManager
    Inherits List(Of ExpenseLineItem)
    Implements IDisposable

    Private db As New OfficeToolsDataContext(GetSQLConnectionString())

    Sub New(ByVal ItemID As Integer, ByVal IDType As ItemIDType)
        ' Any value other than Invoice, including TimeCard, is treated as a time card ID.
        If IDType = ItemIDType.Invoice Then
            Me.GetItemsFromInvoice(ItemID)
        Else
            Me.GetItemsFromTimeCard(ItemID)
        End If
    End Sub

    Private Sub GetItemsFromInvoice(ByVal InvoiceID As Integer)
        Dim qTC = From x In db.tblTimeCards Where x.fldTimeCardInvoiceID = InvoiceID
        For Each TC In qTC
            ' If loading one time card fails, a message box is shown and the loop continues, so
            ' the list can end up holding only some of the invoice's expenses.
            Try
                Me.AddRange(Me.GetExpenses(TC.fldTimeCardID))
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub

    Public Enum ItemIDType
        Invoice = 0
        TimeCard = 1
    End Enum

    Public Sub GetItemsFromTimeCard(ByVal TimeCardID As Integer)
        'Load expense items for the specified timecard
        Dim i As ExpenseLineItem
        For Each i In Me.GetExpenses(TimeCardID)
            Me.Add(i)
        Next
    End Sub

    Private Function GetExpenses(ByVal TimeCardID As Integer) As List(Of ExpenseLineItem)
        Dim Expenses As New List(Of ExpenseLineItem)
        ' The query runs when it is enumerated below; each row it returns is wrapped, not copied.
        Dim ExpList = From x In db.tblTimeCardExpenses Where x.fldTCExpenseTimeCardID = TimeCardID
        For Each InvExp In ExpList
            Dim Exp As New ExpenseLineItem(InvExp)
            Expenses.Add(Exp)
        Next
        Return Expenses
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each i In Me
                i.Dispose()
            Next
            Me.Clear()
            db.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region
End Class
