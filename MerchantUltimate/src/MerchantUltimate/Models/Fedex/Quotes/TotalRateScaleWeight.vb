' Has the same unit-plus-value shape as TotalBillingWeight, kept as a separate type.
Namespace MerchantUltimate.Models.Fedex.Quotes
Public Class TotalRateScaleWeight
    Public Property units As String
    Public Property value As Double
End Class
End Namespace
