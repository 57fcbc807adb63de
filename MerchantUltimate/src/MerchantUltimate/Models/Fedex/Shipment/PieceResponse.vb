' The result for one shipped package: tracking and sequence numbers, monetary amounts in one
' currency, documents and customer references.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class PieceResponse
   Public Property masterTrackingNumber As String
   Public Property packageSequenceNumber As Integer
   Public Property trackingNumber As String
   ''' <summary>
   ''' These amounts are Double, so sums of them can carry binary rounding error.
   ''' </summary>
   Public Property additionalChargesDiscount As Double
   Public Property netRateAmount As Double
   Public Property netChargeAmount As Double
   Public Property netDiscountAmount As Double
   ''' <summary>
   ''' Stays Nothing until it is assigned.
   ''' </summary>
   Public Property packageDocuments As List(Of PackageDocument)
   Public Property currency As String
   Public Property customerReferences As List(Of CustomerReference)
   Public Property baseRateAmount As Double
   Public Property codcollectionAmount As Double
End Class
End Namespace
