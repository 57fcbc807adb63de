' Forms the request body for creating a shipment: currency, type and flow strings, origin and
' destination blocks, and the item list. It is serialized with null members omitted.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.CodigoEnvio.Shipment
Public Class RequestShipment

    <Newtonsoft.Json.JsonPropertyAttribute("currency", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property currency As String

    <Newtonsoft.Json.JsonPropertyAttribute("type", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property type As String


    <Newtonsoft.Json.JsonPropertyAttribute("flow", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property flow As String


    ''' <summary>
    ''' The origin uses the From class from the Quotes namespace rather than Shipment.From_e, so its
    ''' JSON shape follows that class.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("from", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property from As Global.MerchantUltimate.MerchantUltimate.Models.CodigoEnvio.Quotes.From


    <Newtonsoft.Json.JsonPropertyAttribute("to", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property [to] As To_e

    ''' <summary>
    ''' A null list is omitted, while an empty list is written as [].
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("items", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property items As List(Of Item_e)
End Class
End Namespace
