' Pairs a detailed-scans flag with a list of tracking entries.
Namespace MerchantUltimate.Models.Fedex.Tracking
Public Class RequestTracking

    Public Property includeDetailedScans As Boolean

    Public Property trackingInfo As List(Of TrackingInfo)
End Class
End Namespace
