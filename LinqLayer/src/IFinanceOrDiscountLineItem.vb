''' <summary>
''' Finance or discount line: description, total, and UpdateTotal taking an override amount.
''' </summary>
Public Interface IFinanceOrDiscountLineItem
  Property Description As String
  Property Total As Double
  Sub UpdateTotal(ByVal [Override] As Double)
End Interface
