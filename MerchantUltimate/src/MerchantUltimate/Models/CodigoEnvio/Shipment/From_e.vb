' Holds the origin block of a shipment: address, country, free-text instructions and a nested
' Contact_e. Each null member is left out of the JSON, so only supplied fields are sent.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.CodigoEnvio.Shipment
Public Class From_e
    <Newtonsoft.Json.JsonPropertyAttribute("address", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property address As String

    <Newtonsoft.Json.JsonPropertyAttribute("country", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property country As String

    <Newtonsoft.Json.JsonPropertyAttribute("instructions", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property instructions As String

    <Newtonsoft.Json.JsonPropertyAttribute("contact", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property contact As Contact_e
End Class
End Namespace
