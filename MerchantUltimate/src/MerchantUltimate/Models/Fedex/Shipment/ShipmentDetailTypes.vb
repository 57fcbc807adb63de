' Value holders for shipment details: a conversion rate between two currency codes, and a freight
' discount that carries both a percent and an amount.
Namespace MerchantUltimate.Models.Fedex.Shipment


 Public Class CurrencyExchangeRate
  Public Property fromCurrency As String
  Public Property intoCurrency As String
  Public Property rate As Double
 End Class


 Public Class DocumentRequirements

 End Class

 Public Class FreightDiscount
  Public Property rateDiscountType As String
  Public Property description As String
  Public Property percent As Double
  Public Property amount As Double
 End Class

End Namespace
