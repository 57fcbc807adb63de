' Holds one rate option as plain auto-properties with no logic, with its priced breakdown in
' ratedShipmentDetails, where each entry is a RatedShipmentDetail.
Namespace MerchantUltimate.Models.Fedex.Quotes
Public Class RateReplyDetail
    Public Property serviceType As String
    Public Property serviceName As String
    Public Property packagingType As String
    Public Property ratedShipmentDetails As List(Of RatedShipmentDetail)
    Public Property operationalDetail As OperationalDetail
    Public Property signatureOptionType As String
    Public Property serviceDescription As Shipment.ServiceDescription
End Class
End Namespace
