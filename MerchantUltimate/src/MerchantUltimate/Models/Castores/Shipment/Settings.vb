' Plain holder for a single label format string.
Namespace MerchantUltimate.Models.Castores.Shipment
Public Class Settings
    Public Property label_format As String
End Class
End Namespace
