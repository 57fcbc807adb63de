' Holds contact details nested under the "contact" key of From_e and To_e. All four members are
' strings, so any left null are omitted from serialized JSON rather than written as null.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.CodigoEnvio.Shipment
Public Class Contact_e
    <Newtonsoft.Json.JsonPropertyAttribute("firstName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property firstName As String

    <Newtonsoft.Json.JsonPropertyAttribute("lastName", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property lastName As String

    <Newtonsoft.Json.JsonPropertyAttribute("email", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property email As String

    <Newtonsoft.Json.JsonPropertyAttribute("phone", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property phone As String
End Class
End Namespace
