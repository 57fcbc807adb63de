' Holds the reply to a new-shipment request as plain data: ResponseNewShipment carries the status,
' numeric status codes and StatusMessage entries, with the shipment details in its data field.
' Data holds the rate, reference, pickup, insurance, country, package, origin and destination,
' plus guide, url, tracker, order id and delivery details.
Imports MerchantUltimate.MerchantUltimate.Models.EnvioClick
Imports MerchantUltimate.MerchantUltimate.Models.EnvioClick.Shipment
Namespace MerchantUltimate.Models.EnvioClick.Shipment.Response
Public Class ResponseNewShipment
    Public Property status As String
    Public Property status_codes As List(Of Integer)
    Public Property status_messages As List(Of StatusMessage)
    Public Property data As Data
End Class
Public Class Data
    Public Property idRate As Double
    Public Property myShipmentReference As String
    Public Property requestPickup As Boolean
    Public Property pickupDate As String
    Public Property insurance As Boolean
    Public Property countryCode As String
    ''' <summary>
    ''' Reuses the Package class from the parent Shipment namespace, so items reach this response
    ''' through package.items.
    ''' </summary>
    Public Property package As Package
    Public Property origin As Origin
    Public Property destination As Destination
    Public Property guide As String
    Public Property url As String
    Public Property tracker As String
    Public Property idOrder As Double
    Public Property deliveryType As String
    Public Property deliveryDays As Double
End Class
End Namespace
