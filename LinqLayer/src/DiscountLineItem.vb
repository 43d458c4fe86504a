''' <summary>
''' Holds a discount line's description, which starts as "Courtesy Discount", and a total that is
''' always stored without a sign; UpdateTotal writes through the Total setter, so override values
''' are made non-negative too.
''' </summary>
Public Class DiscountLineItem
    Implements IFinanceOrDiscountLineItem
    Private _Desc As String = "Courtesy Discount"
    Private _Total As Double = 0

    Public Property Description() As String Implements LinqLayer.IFinanceOrDiscountLineItem.Description
        Get
            Return _Desc
        End Get
        Set(ByVal value As String)
            _Desc = value
        End Set
    End Property

    Public Property Total() As Double Implements LinqLayer.IFinanceOrDiscountLineItem.Total
        Get
            Return _Total
        End Get
        Set(ByVal value As Double)
            ' Setting -12.5 or 12.5 both store 12.5.
            _Total = Math.Abs(value)
        End Set
    End Property

    Public Sub UpdateTotal(ByVal Override As Double) Implements LinqLayer.IFinanceOrDiscountLineItem.UpdateTotal
        Total = Override
    End Sub
End Class
