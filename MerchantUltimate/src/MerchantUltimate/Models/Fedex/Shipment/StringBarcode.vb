' Pairs a barcode type label with its string value, neither checked.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class StringBarcode
    Public Property type As String
    Public Property value As String
End Class
End Namespace
