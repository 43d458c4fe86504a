''' <summary>
''' Invoice line item contract with an original amount, an overridable value, an event carrying the
''' changed item, and merging through Combine.
''' </summary>
Public Interface IPartialLineItem
  Property ItemID As Integer
  Property InvoiceID As Integer
  Property OriginalAmount As Double
  Property [Override] As Double
  Property SortOrder As Double
  ''' <summary>
  ''' Declared without a type, so it is Object.
  ''' </summary>
  ReadOnly Property SubItems
  Property Description As String
  Function Combine(ByVal Item As IPartialLineItem) As IPartialLineItem
  Event OverrideChanged(ByVal Item As IPartialLineItem)
End Interface
