' Maps one rate entry of a quotes response to typed properties, each pinned to its snake_case JSON
' key, so renaming a property leaves the wire format unchanged. String and object members left
' null are dropped when serialized, and null JSON values are skipped on read.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.CodigoEnvio.Quotes
Public Class ResponseRates

    <Newtonsoft.Json.JsonPropertyAttribute("size_id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property size_id As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("size_name", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property size_name As String

    <Newtonsoft.Json.JsonPropertyAttribute("price", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property price As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("billing", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property billing As Billing

    <Newtonsoft.Json.JsonPropertyAttribute("price_formatted", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property price_formatted As String

    <Newtonsoft.Json.JsonPropertyAttribute("currency", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property currency As String

    <Newtonsoft.Json.JsonPropertyAttribute("symbol", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property symbol As String

    <Newtonsoft.Json.JsonPropertyAttribute("quote_id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property quote_id As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("budget_id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property budget_id As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("token", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property token As String

    <Newtonsoft.Json.JsonPropertyAttribute("status", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property status As String

    <Newtonsoft.Json.JsonPropertyAttribute("message", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property message As String
End Class
End Namespace
