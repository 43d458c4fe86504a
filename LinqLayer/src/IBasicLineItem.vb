''' <summary>A time line of an invoice, at any level of detail.</summary>
Public Interface IBasicLineItem
End Interface
