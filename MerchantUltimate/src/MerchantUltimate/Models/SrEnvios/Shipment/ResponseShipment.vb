' Holds a shipment response as one main data object plus a list of included records.
Namespace MerchantUltimate.Models.SrEnvios.Shipment
Public Class ResponseShipment
    Public Property data As Data
    Public Property included As List(Of Included)
End Class
End Namespace
