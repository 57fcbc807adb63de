' Holds a single tracking number as an unchecked string.
Namespace MerchantUltimate.Models.Fedex.Tracking
Public Class TrackingNumberInfo

    Public Property trackingNumber As String
End Class
End Namespace
