' Tracking request keyed by an Integer parcel_id plus a tracking-number String.
Namespace MerchantUltimate.Models.Sendex.Tracking
Public Class RequestTracking
    Property parcel_id As Integer
    Property trackingNumer As String
End Class
End Namespace
