' Describes one shipping service through its ids, codes, category and descriptions, plus two
' lists: names and operating org codes.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class ServiceDescription
   Public Property serviceId As String
   Public Property serviceType As String
   Public Property code As String
   Public Property names As List(Of Name)
   Public Property operatingOrgCodes As List(Of String)
   Public Property serviceCategory As String
   Public Property description As String
   Public Property astraDescription As String
End Class
End Namespace
