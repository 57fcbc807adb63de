' Models a rate quote in Newtonsoft.Json. RequestRates sends package measurements with origin and
' destination postal codes. ResponseRates returns a traceId and a list of Message entries, each
' describing one priced option with its cost, currency, prices and extra costs.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Quotes
    Public Class RequestRates

        <JsonProperty("weight")>
        Public Property Weight As String

        <JsonProperty("width")>
        Public Property Width As String

        ''' <summary>
        ''' This request uses the key depth, while the carta porte Dimensions99Minutos model uses
        ''' length for the same measure.
        ''' </summary>
        <JsonProperty("depth")>
        Public Property Depth As String

        <JsonProperty("height")>
        Public Property Height As String

        <JsonProperty("origin")>
        Public Property Origin As Origin

        <JsonProperty("destination")>
        Public Property Destination As Destination


        ''' <summary>
        ''' A Boolean is always serialized, so withTaxes goes out as false unless the caller sets
        ''' it.
        ''' </summary>
        <JsonProperty("withTaxes")>
        Public Property withTaxes As Boolean

    End Class

    Public Class Destination
        <JsonProperty("codePostal")>
        Public Property CodePostal As String
        <JsonProperty("country")>
        Public Property Country As String

    End Class

    Public Class Origin
        <JsonProperty("codePostal")>
        Public Property CodePostal As String
        <JsonProperty("country")>
        Public Property Country As String

    End Class

    Public Class ResponseRates
        <JsonProperty("traceId")>
        Public Property traceId As String
        <JsonProperty("message")>
        Public Property Message As List(Of Message)

    End Class

    Public Class Message
        <JsonProperty("title")>
        Public Property Title As String
        <JsonProperty("deliveryType")>
        Public Property DeliveryType As DeliveryType
        <JsonProperty("packageSize")>
        Public Property PackageSize As String
        <JsonProperty("cost")>
        Public Property Cost As String
        <JsonProperty("currency")>
        Public Property Currency As String
        <JsonProperty("cityNotCity")>
        Public Property cityNotCity As Boolean
        <JsonProperty("category")>
        Public Property category As String
        <JsonProperty("prices")>
        Public Property prices As Prices
        <JsonProperty("extraCosts")>
        Public Property extraCosts As ExtraCosts

    End Class

    ''' <summary>
    ''' These Double properties read a missing key as 0, so an absent charge and a zero charge look
    ''' the same; Cost on Message, by contrast, is a string.
    ''' </summary>
    Public Class ExtraCosts
        <JsonProperty("cashOnDelivery")>
        Public Property cashOnDelivery As Double
        <JsonProperty("cityToCity")>
        Public Property cityToCity As Double
        <JsonProperty("iva")>
        Public Property iva As Double
        <JsonProperty("insuranceCost")>
        Public Property insuranceCost As Double
    End Class

End Namespace
