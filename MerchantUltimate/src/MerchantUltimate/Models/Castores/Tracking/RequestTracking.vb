' Request payload holding a list of tracking number strings.
Namespace MerchantUltimate.Models.Castores.Tracking
Public Class RequestTracking
    Public Property tracking_numbers As List(Of String)
End Class
End Namespace
