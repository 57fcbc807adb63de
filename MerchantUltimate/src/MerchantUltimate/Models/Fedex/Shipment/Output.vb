' A top-level result that only carries a list of transaction shipments.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class Output
   Public Property transactionShipments As List(Of TransactionShipment)
End Class
End Namespace
