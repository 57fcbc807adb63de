' Nested response shape for a created shipment: ResponseNewShipment wraps a Data object, which
' holds a list of Label entries. Each label carries its tracking numbers, a total amount, a list
' of file strings and a format.
Namespace MerchantUltimate.Models.Castores.Shipment
Public Class ResponseNewShipment
    Public Property data As Data
End Class
Public Class Data
    Public Property labels As List(Of Label)
End Class

Public Class Label
    Public Property tracking_number As String
    Public Property enc_tracking_number As String
    Public Property importetotal As Double
    Public Property file As List(Of String)
    Public Property format As String
End Class
End Namespace
