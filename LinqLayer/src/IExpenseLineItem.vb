''' <summary>An expense line of an invoice.</summary>
Public Interface IExpenseLineItem
End Interface
