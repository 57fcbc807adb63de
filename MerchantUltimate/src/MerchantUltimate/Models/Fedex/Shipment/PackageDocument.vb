' One document for a package, with its label kept as an encoded string.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class PackageDocument
   Public Property contentType As String
   Public Property copiesToPrint As Integer
   Public Property encodedLabel As String
   Public Property docType As String
End Class
End Namespace
