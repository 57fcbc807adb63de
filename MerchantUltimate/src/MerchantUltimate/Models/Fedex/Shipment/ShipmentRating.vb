' Pairs an actual rate type string with a list of rate details.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class ShipmentRating

    Public Property actualRateType As String

    Public Property shipmentRateDetails As List(Of ShipmentRateDetail)
End Class
End Namespace
