' Builds the JSON body for creating a shipment, with the API key and delivery settings at the top
' level and cash-on-delivery and insurance amounts as whole numbers. Origin and destination go in
' nested objects. Boolean and Long fields are always written, so unset values go out as false and
' 0.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Shipments

    Public Class RequestShipment

        <JsonProperty("apikey")>
        Public Property Apikey As String
        <JsonProperty("deliveryType")>
        Public Property DeliveryType As String

        <JsonProperty("packageSize")>
        Public Property PackageSize As String

        <JsonProperty("notes")>
        Public Property Notes As String

        ''' <summary>
        ''' The attribute fixes the wire key exactly as spelled, so renaming the property leaves the
        ''' JSON unchanged.
        ''' </summary>
        <JsonProperty("cahsOnDelivery")>
        Public Property CahsOnDelivery As String

        <JsonProperty("amountCash")>
        Public Property AmountCash As Long


        <JsonProperty("SecurePackage")>
        Public Property SecurePackage As Boolean

        <JsonProperty("amountSecure")>
        Public Property AmountSecure As Long

        <JsonProperty("receivedId")>
        Public Property ReceivedId As String

        <JsonProperty("origin")>
        Public Property EnviaOrigin As EnviaOrigin

        <JsonProperty("destination")>
        Public Property EnviaDestination As EnviaDestination
    End Class
End Namespace
