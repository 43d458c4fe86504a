''' <summary>
''' Time-card line with staff, description, date, hours, rate, original and override amounts;
''' OverrideChanged passes the item.
''' </summary>
Public Interface IFullLineItem
  Property TimeCardID As Integer
  Property Staff As String
  Property Description As String
  Property OriginalAmount As Double
  Property [Override] As Double
  Property TimeCardDate As Date
  Property Hours As Double
  Property Rate As Double
  Event OverrideChanged(ByVal Item As IFullLineItem)
End Interface
