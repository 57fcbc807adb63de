' Defines plain data classes that Newtonsoft.Json maps to and from JSON bodies for shipments,
' their items, receivers, destinations, status history, address suggestions and labels. Each
' property has a JsonProperty attribute that fixes its exact JSON key and sets
' NullValueHandling.Ignore, so reference-typed properties left as Nothing are left out of
' serialized output instead of being written as null. The classes hold no logic or shared state:
' callers set or read the properties directly, and To_env nests a Coords instance. Properties
' typed Object take whatever JSON value arrives, so consumers must check the runtime type before
' using them.
Imports Newtonsoft.Json
Imports MerchantUltimate.MerchantUltimate.Models.CodigoEnvio.Shipment
Imports MerchantUltimate.MerchantUltimate.Models.CodigoEnvio.TrackingModels


Namespace MerchantUltimate.Models.CodigoEnvio.Shipment


#Region "Shipment models"
#Disable Warning IDE1006 ' Estilos de nombres
''' <summary>
''' One shipped item. Weight, dimensions and codes are typed Object, so numbers or strings from the
''' JSON pass through unchanged on deserialization.
''' </summary>
Public Class Item_env
    <JsonProperty("description", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property description As String

    <JsonProperty("referenceCode", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property referenceCode As Object

    <JsonProperty("serialNumber", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property serialNumber As Object

    <JsonProperty("weight", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property weight As Object

    <JsonProperty("length", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property length As Object

    <JsonProperty("width", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property width As Object

    <JsonProperty("height", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property height As Object

    ''' <summary>
    ''' An Integer can never be Nothing, so the null-ignore setting never applies here, and an unset
    ''' quantity is still written as "quantity": 0.
    ''' </summary>
    <JsonProperty("quantity", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property quantity As Integer


    ''' <summary>
    ''' meta takes any JSON shape, and a nested object here becomes a Newtonsoft JObject rather than
    ''' a typed class.
    ''' </summary>
    <JsonProperty("meta", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property meta As Object
End Class

''' <summary>
''' One address suggestion. area_id and place_id are Integers, so both are always written, as 0 when
''' nothing was assigned.
''' </summary>
Public Class Suggestion
    <JsonProperty("area_id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property area_id As Integer

    <JsonProperty("place_id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property place_id As Integer

    <JsonProperty("main_text", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property main_text As String

    <JsonProperty("secondary_text", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property secondary_text As Object

    <JsonProperty("google_place_id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property google_place_id As String
End Class

#Enable Warning IDE1006 ' Estilos de nombres
#End Region

End Namespace

#Region "Modelos para interaccion con CodigoDeEnvio"

Namespace MerchantUltimate.Models.CodigoEnvio.Shipment

    ''' <summary>
    ''' Receiver of a shipment. scannedInfo is left as Object, so any JSON value, including nested
    ''' objects, is accepted.
    ''' </summary>
    Public Class Receiver
        <JsonProperty("firstName", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property firstName As String

        <JsonProperty("lastName", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property lastName As String

        <JsonProperty("scannedInfo", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property scannedInfo As Object
    End Class

    Public Class RelatedShippings
        <JsonProperty("previous", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property previous As Object

        ''' <summary>
        ''' The brackets are needed because Next is a Visual Basic keyword, and the attribute still
        ''' maps the property to the plain "next" key.
        ''' </summary>
        <JsonProperty("next", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property [next] As Object
    End Class

    ''' <summary>
    ''' One entry of a shipment's status trail. createdAt is held as a String rather than a date
    ''' type.
    ''' </summary>
    Public Class StatusHistory
        <JsonProperty("status", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property status As String

        <JsonProperty("details", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property details As Object

        <JsonProperty("createdAt", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property createdAt As String
    End Class

    ''' <summary>
    ''' Destination of a shipment. contact, email and phone are strings, and the place and address
    ''' fields are Object, so they may arrive in any JSON form.
    ''' </summary>
    Public Class To_env

        <JsonProperty("placeId", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property placeId As Object

        <JsonProperty("googlePlaceId", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property googlePlaceId As Object

        <JsonProperty("address", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property address As Object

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

        ''' <summary>
        ''' coords is the only strongly typed nested object in this class, and it is left out of the
        ''' output when it is Nothing.
        ''' </summary>
        <JsonProperty("coords", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property coords As Coords

        <JsonProperty("suggestions", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property suggestions As Object
    End Class

    ''' <summary>
    ''' Wraps a single label string. When label is Nothing, serializing this class produces an empty
    ''' JSON object.
    ''' </summary>
    Public Class Label_moova

        <JsonProperty("label", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property label As String

    End Class
End Namespace
#End Region
