' Carries the charge totals for one rate type as Double amounts beside a currency string, with a
' deeper breakdown in ShipmentRateDetail and per-package entries in ratedPackages.
Namespace MerchantUltimate.Models.Fedex.Quotes
Public Class RatedShipmentDetail
    Public Property rateType As String
    Public Property ratedWeightMethod As String
    Public Property totalDiscounts As Double
    Public Property totalBaseCharge As Double
    Public Property totalNetCharge As Double
    Public Property totalNetFedExCharge As Double
    Public Property shipmentRateDetail As ShipmentRateDetail
    Public Property ratedPackages As List(Of RatedPackage)
    Public Property currency As String
End Class
End Namespace
