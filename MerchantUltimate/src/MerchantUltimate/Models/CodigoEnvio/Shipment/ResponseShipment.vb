' Describes the JSON body a shipping service returns for a shipment, so that Json.NET can
' deserialize it into ResponseShipment, the root type. ResponseShipment holds its "from" endpoint
' as From_env and its "to" endpoint as To_env, with Coords nested inside From_env. It also holds
' DeliveryInfo, lists of ActiveSetting, StatusHistory and Item_env, RelatedShippings and
' AddressErrors. Every property maps to its JSON key through JsonProperty and ignores JSON nulls,
' so a null leaves the property at its default value instead of assigning it. Types not declared
' here come from the imported Quotes namespace or elsewhere in the same namespace.
Imports Newtonsoft.Json
Imports RestSharp
Imports MerchantUltimate.MerchantUltimate.Models.CodigoEnvio.Quotes

Namespace MerchantUltimate.Models.CodigoEnvio.Shipment

    ''' <summary>
    ''' Plain numeric pair. Because a Double cannot hold Nothing, a null or absent lat or lng ends
    ''' up as 0, and a caller cannot tell that apart from a real zero coordinate.
    ''' </summary>
    Public Class Coords
        ''' <summary>
        ''' Ignoring nulls matters most on value-type properties like this one, where assigning a
        ''' JSON null to a Double would otherwise make deserialization fail.
        ''' </summary>
        <JsonProperty("lat", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property lat As Double
        <JsonProperty("lng", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property lng As Double
    End Class

    ''' <summary>
    ''' One endpoint of a shipment, read from ResponseShipment's "from" key. It carries address
    ''' text, contact fields, coordinates and a list of Suggestion entries.
    ''' </summary>
    Public Class From_env
        <JsonProperty("placeId", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property placeId As Integer
        <JsonProperty("googlePlaceId", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property googlePlaceId As String
        <JsonProperty("address", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property address As String
        ''' <summary>
        ''' Typed Object, so Json.NET stores whatever arrives, either a primitive or a JSON token
        ''' such as a JObject. A reader has to check the runtime type before using it.
        ''' </summary>
        <JsonProperty("addressExtra", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property addressExtra As Object
        <JsonProperty("contact", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property contact As String
        <JsonProperty("email", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property email As String
        <JsonProperty("phone", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property phone As String
        <JsonProperty("instructions", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property instructions As Object
        <JsonProperty("coords", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property coords As Coords
        ''' <summary>
        ''' Left as Nothing when the key is missing or null, because no empty list is created here,
        ''' so check it before iterating.
        ''' </summary>
        <JsonProperty("suggestions", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property suggestions As List(Of Suggestion)

    End Class

    Public Class DeliveryInfo
        <JsonProperty("courier", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property courier As Object
        ''' <summary>
        ''' Unlike Coords, these coordinates are typed Object, so a null stays Nothing and a string
        ''' or a number is kept as it was sent.
        ''' </summary>
        <JsonProperty("lat", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property lat As Object
        <JsonProperty("lng", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property lng As Object
        <JsonProperty("receiver", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property receiver As Receiver

    End Class

    Public Class ActiveSetting
        <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property id As Integer
        <JsonProperty("name", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property name As String
        <JsonProperty("apply_to_all", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property apply_to_all As Integer
        <JsonProperty("description", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property description As String
        <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property message As String
        ''' <summary>
        ''' Timestamps stay as raw strings; no date parsing or time-zone handling happens here.
        ''' </summary>
        <JsonProperty("created_at", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property created_at As String
        <JsonProperty("updated_at", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property updated_at As String
        <JsonProperty("deleted_at", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property deleted_at As Object
        <JsonProperty("laravel_through_key", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property laravel_through_key As String

    End Class

    ''' <summary>
    ''' Uses the From and To types for the "from" and "to" keys, not the From_env and To_env that
    ''' ResponseShipment uses for keys of the same name.
    ''' </summary>
    Public Class AddressErrors
        <JsonProperty("from", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property from As From
        ''' <summary>
        ''' Square brackets escape the VB keyword To; the JSON key comes from the JsonProperty
        ''' attribute, not from the property name.
        ''' </summary>
        <JsonProperty("to", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property [to] As [To]

    End Class

    ''' <summary>
    ''' Root of the deserialized response. Nested objects and lists stay Nothing whenever the JSON
    ''' omits them or sends null, and numeric fields fall back to 0.
    ''' </summary>
    Public Class ResponseShipment
        <JsonProperty("id", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property id As String
        <JsonProperty("scheduledDate", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property scheduledDate As Object
        <JsonProperty("deliveryTimeRange", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property deliveryTimeRange As Object
        ''' <summary>
        ''' Brackets escape the VB keyword Type so the property can keep the JSON key's name.
        ''' </summary>
        <JsonProperty("type", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property [type] As String
        <JsonProperty("size", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property size As String
        <JsonProperty("priceFormatted", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property priceFormatted As String
        ''' <summary>
        ''' This is the number to calculate with. priceFormatted is the server's display text and is
        ''' not derived from this value here.
        ''' </summary>
        <JsonProperty("price", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property price As Double
        <JsonProperty("currency", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property currency As String
        <JsonProperty("from", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property from As From_env
        <JsonProperty("to", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property [to] As To_env
        <JsonProperty("status", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property status As String
        <JsonProperty("secretCode", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property secretCode As String
        <JsonProperty("internalCode", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property internalCode As Object
        <JsonProperty("internalOrderId", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property internalOrderId As Object
        <JsonProperty("description", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property description As Object
        <JsonProperty("hash", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property hash As String
        <JsonProperty("message", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property message As String
        <JsonProperty("extra", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property extra As Object
        <JsonProperty("conf", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property conf As Object
        <JsonProperty("deliveryInfo", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property deliveryInfo As DeliveryInfo
        ''' <summary>
        ''' Entries keep the order of the JSON array, since nothing here sorts them.
        ''' </summary>
        <JsonProperty("statusHistory", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property statusHistory As List(Of StatusHistory)
        <JsonProperty("activeSettings", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property activeSettings As List(Of ActiveSetting)
        <JsonProperty("services", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property services As List(Of Object)
        <JsonProperty("relatedShippings", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property relatedShippings As RelatedShippings
        <JsonProperty("items", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property items As List(Of Item_env)
        <JsonProperty("createdAt", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property createdAt As String
        ''' <summary>
        ''' Holds the response's address error details. It is Nothing when the JSON has no
        ''' "addressErrors" key or sends null there.
        ''' </summary>
        <JsonProperty("addressErrors", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property addressErrors As AddressErrors

    End Class


End Namespace
