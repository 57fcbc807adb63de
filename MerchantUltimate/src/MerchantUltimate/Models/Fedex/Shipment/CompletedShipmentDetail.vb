' Holds the result of a completed shipment. A CompletedShipmentDetail has one master tracking id
' and a list of CompletedPackageDetail entries, and each entry has its own tracking ids. These
' classes only store values; they do no checking or computing.
Imports MerchantUltimate.MerchantUltimate.Models.Fedex

Namespace MerchantUltimate.Models.Fedex.Shipment


 Public Class CompletedShipmentDetail
  Public Property usDomestic As Boolean
  Public Property carrierCode As String
  Public Property masterTrackingId As MasterTrackingId
  Public Property serviceDescription As ServiceDescription
  Public Property packagingDescription As String
  Public Property operationalDetail As OperationalDetail
  Public Property shipmentRating As ShipmentRating
  ''' <summary>
  ''' This is Nothing until assigned, not an empty list, so check it before looping over packages.
  ''' </summary>
  Public Property completedPackageDetails As List(Of CompletedPackageDetail)
  Public Property documentRequirements As DocumentRequirements
 End Class

 Public Class CompletedPackageDetail
  Public Property sequenceNumber As Integer
  Public Property trackingIds As List(Of TrackingId)
  Public Property groupNumber As Integer
  Public Property signatureOption As String
  Public Property operationalDetail As OperationalDetail

 End Class

 Public Class MasterTrackingId
  Public Property trackingIdType As String
  Public Property formId As String
  Public Property trackingNumber As String
 End Class

End Namespace
