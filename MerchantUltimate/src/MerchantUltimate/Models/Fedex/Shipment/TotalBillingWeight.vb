' Pairs a weight value with its unit string, which the value needs.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class TotalBillingWeight
    Public Property units As String
    Public Property value As Double
End Class
End Namespace
