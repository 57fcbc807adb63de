' Holds a parcel id and a tracking number as serializable properties.
Namespace MerchantUltimate.Models.Sendex.Label
Public Class RequestLabel
    Public Property parcel_id As Integer
    Public Property trackingNumer As String
End Class
End Namespace
