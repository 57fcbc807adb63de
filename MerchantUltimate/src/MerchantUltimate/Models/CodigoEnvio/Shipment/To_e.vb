' Holds the destination block of a shipment, shaped like From_e with address, country,
' instructions and a nested Contact_e, plus a message string. Null members are omitted from
' serialized JSON.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.CodigoEnvio.Shipment
Public Class To_e
    <Newtonsoft.Json.JsonPropertyAttribute("address", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property address As String

    <Newtonsoft.Json.JsonPropertyAttribute("country", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property country As String

    <Newtonsoft.Json.JsonPropertyAttribute("instructions", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property instructions As String

    <Newtonsoft.Json.JsonPropertyAttribute("contact", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property contact As Contact_e

    <Newtonsoft.Json.JsonPropertyAttribute("message", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property message As String
End Class
End Namespace
