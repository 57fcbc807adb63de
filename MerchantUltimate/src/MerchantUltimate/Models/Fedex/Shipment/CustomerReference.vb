' Pairs a reference type string with its value, with no checks here.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class CustomerReference
    Public Property customerReferenceType As String
    Public Property value As String
End Class
End Namespace
