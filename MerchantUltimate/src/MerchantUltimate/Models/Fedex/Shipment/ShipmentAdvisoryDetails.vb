' An empty class with no members, so its instances carry no data.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class ShipmentAdvisoryDetails
End Class
End Namespace
