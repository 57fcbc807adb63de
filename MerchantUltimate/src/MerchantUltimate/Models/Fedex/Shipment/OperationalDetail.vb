' Holds routing and delivery data for one shipment: origin and destination locations and service
' areas, commit and delivery dates, service and packaging codes, barcodes, and a list of numbered
' instructions. It only stores values and does no validation or calculation.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class OperationalDetail
   Public Property ursaPrefixCode As String
   Public Property ursaSuffixCode As String
   Public Property originLocationId As String
   ''' <summary>
   ''' Reads 0 when never set, and that cannot be told apart from a real zero.
   ''' </summary>
   Public Property originLocationNumber As Integer
   Public Property originServiceArea As String
   Public Property destinationLocationId As String
   Public Property destinationLocationNumber As Integer
   Public Property destinationServiceArea As String
   Public Property destinationLocationStateOrProvinceCode As String
   ''' <summary>
   ''' Dates and days are plain strings, so callers must parse them.
   ''' </summary>
   Public Property deliveryDate As String
   Public Property deliveryDay As String
   Public Property commitDate As String
   Public Property commitDay As String
   Public Property ineligibleForMoneyBackGuarantee As Boolean
   Public Property astraPlannedServiceLevel As String
   Public Property astraDescription As String
   Public Property postalCode As String
   Public Property stateOrProvinceCode As String
   Public Property countryCode As String
   Public Property airportId As String
   Public Property serviceCode As String
   Public Property packagingCode As String
   Public Property publishedDeliveryTime As String
   Public Property scac As String
   Public Property barcodes As Barcodes
   Public Property astraHandlingText As String
   ''' <summary>
   ''' There is no initializer, so this is Nothing until it is assigned.
   ''' </summary>
   Public Property operationalInstructions As List(Of OperationalInstruction)
End Class
End Namespace
