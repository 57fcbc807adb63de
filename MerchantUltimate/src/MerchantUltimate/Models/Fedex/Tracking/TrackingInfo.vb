' Wraps one tracking number record in an extra object layer.
Namespace MerchantUltimate.Models.Fedex.Tracking
Public Class TrackingInfo

    Public Property trackingNumberInfo As TrackingNumberInfo
End Class
End Namespace
