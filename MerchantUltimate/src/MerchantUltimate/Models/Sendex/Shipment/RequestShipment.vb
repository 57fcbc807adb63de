' Shipment request that reuses the Origin and Parcel types from Quotes, adding a reference, a
' content description, a declared value held as text, and target and service objects.
Imports MerchantUltimate.MerchantUltimate.Models.Sendex.Quotes

Namespace MerchantUltimate.Models.Sendex.Shipment
Public Class RequestShipment
    Public Property Origin As Origin
    Public Property Parcel As Parcel
    Public Property reference As String
    Public Property desciptionContent As String
    Public Property value As String
    Public Property Target As Target
    Public Property Service As Service
End Class
End Namespace
