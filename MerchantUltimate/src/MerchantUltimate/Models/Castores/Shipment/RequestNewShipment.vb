' Bundles origin, destination, packages, shipment details, additional services and settings into
' one request object, without validation or defaults.
Namespace MerchantUltimate.Models.Castores.Shipment
Public Class RequestNewShipment
    Public Property origin As Origin
    Public Property destination As Destination
    Public Property packages As Packages
    Public Property shipment As Shipment
    Public Property additionalServices As AdditionalServices
    Public Property settings As Settings
End Class

End Namespace
