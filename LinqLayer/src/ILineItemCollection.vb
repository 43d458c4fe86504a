''' <summary>
''' Describes an invoice's line items: lists of basic and expense items plus single discount and
''' finance-charge items, each group with a read-only subtotal and its own override method.
''' </summary>
Public Interface ILineItemCollection
  Property BasicLineItems As List(Of IBasicLineItem)
  Property ExpenseLineItems As List(Of IExpenseLineItem)
  ''' <summary>
  ''' Discount and finance charge are single items that share one interface type, unlike the basic
  ''' and expense lists.
  ''' </summary>
  Property DiscountLineItem As IFinanceOrDiscountLineItem
  Property FinanceChargeLineItem As IFinanceOrDiscountLineItem
  ''' <summary>
  ''' Ties the collection to an invoice row and to a chosen level of detail.
  ''' </summary>
  Property InvoiceTable As tblInvoice
  ReadOnly Property BasicItemSubTotal As Double
  ReadOnly Property ExpenseItemSubTotal As Double
  ReadOnly Property DiscountItemSubTotal As Double
  ReadOnly Property FinanceChargeSubTotal As Double
  ReadOnly Property SubTotal As Double
  Sub OverrideBasicTotal(ByVal [Override] As Double)
  Sub OverrideExpenseTotal(ByVal [Override] As Double)
  Sub OverrideDiscountTotal(ByVal [Override] As Double)
  Sub OverrideFinanceTotal(ByVal [Override] As Double)
  Property LevelOfDetail As InvoiceManager.InvoiceDetailLevel
End Interface
