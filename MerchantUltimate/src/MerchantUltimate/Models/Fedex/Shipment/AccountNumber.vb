' Wraps a single account number string in an object with one value property.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class AccountNumber
    Public Property value As String
End Class
End Namespace
