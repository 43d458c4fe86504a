''' <summary>
''' Like the partial line item contract but without SubItems: an overridable amount, a change event,
''' and Combine over summary items.
''' </summary>
Public Interface ISummaryLineItem
  Property Description As String
  Property InvoiceID As Integer
  Property ItemID As Integer
  Property [Override] As Double
  Property SortOrder As Double
  Property OriginalAmount As Double
  Function Combine(ByVal Item As ISummaryLineItem) As ISummaryLineItem
  Event OverrideChanged(ByVal Item As ISummaryLineItem)
End Interface
