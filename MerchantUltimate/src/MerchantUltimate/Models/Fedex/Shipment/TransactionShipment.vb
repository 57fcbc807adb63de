' Describes one completed shipment transaction: a master tracking number, service strings,
' per-piece responses, advisory details and completed-shipment details.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class TransactionShipment
    Public Property masterTrackingNumber As String

    Public Property serviceType As String

    ''' <summary>
    ''' The date stays a string and is never parsed or checked here.
    ''' </summary>
    Public Property shipDatestamp As String

    Public Property serviceName As String

    ''' <summary>
    ''' This list stays Nothing unless it is assigned.
    ''' </summary>
    Public Property pieceResponses As List(Of PieceResponse)
    Public Property shipmentAdvisoryDetails As ShipmentAdvisoryDetails

    Public Property completedShipmentDetail As CompletedShipmentDetail

    Public Property serviceCategory As String
End Class
End Namespace
