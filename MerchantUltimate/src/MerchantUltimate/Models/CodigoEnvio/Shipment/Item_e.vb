' Describes one item in the shipment's "items" array: its description, its price with currency,
' its physical dimensions and its quantity, each tied to a fixed lowercase JSON key.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.CodigoEnvio.Shipment
Public Class Item_e
    <Newtonsoft.Json.JsonPropertyAttribute("description", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property description As String

    <Newtonsoft.Json.JsonPropertyAttribute("price", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property price As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("currency", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property currency As String

    ''' <summary>
    ''' Only weight is a Double, so it keeps fractions such as 1.5. The numeric members are value
    ''' types that are never null, so they are always serialized, with 0 when unset.
    ''' </summary>
    <Newtonsoft.Json.JsonPropertyAttribute("weight", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property weight As Double

    <Newtonsoft.Json.JsonPropertyAttribute("length", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property length As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("width", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property width As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("height", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property height As Integer

    <Newtonsoft.Json.JsonPropertyAttribute("quantity", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property quantity As Integer
End Class
End Namespace
