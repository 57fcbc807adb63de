' Describes one shipment package as plain data: a text description, declared content value,
' weight, its three dimensions and the list of items it holds.
Imports MerchantUltimate.MerchantUltimate.Models.EnvioClick.Shipment.Response
Namespace MerchantUltimate.Models.EnvioClick.Shipment
Public Class Package
    Public Property description As String
    Public Property contentValue As Double
    Public Property weight As Double
    Public Property length As Double
    Public Property height As Double
    Public Property width As Double
    Public Property items As List(Of Item)
End Class
End Namespace
