' Pairs a weight value with its units string, with no conversion.
Namespace MerchantUltimate.Models.Fedex.Quotes
Public Class TotalBillingWeight
    Public Property units As String
    Public Property value As Double
End Class
End Namespace
