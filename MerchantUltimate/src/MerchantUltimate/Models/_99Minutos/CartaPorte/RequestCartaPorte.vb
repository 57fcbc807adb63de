' Builds the JSON request body for a carta porte call. RequestCartaPorte holds a recipient, an
' origin, a destination and a list of items, and each item nests its dimensions, amount and
' material type. The origin and destination classes have the same shape, and both carry a
' FiscalData block. Newtonsoft.Json writes each property under the key in its JsonProperty
' attribute, so renaming a property leaves the wire format unchanged, but editing an attribute
' string changes it.
Imports MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte 
Imports Newtonsoft.Json
Namespace MerchantUltimate.Models._99Minutos.CartaPorte
    Public Class RequestCartaPorte

        <JsonProperty("recipient")>
        Public Property recipient As Recipient
        <JsonProperty("origin")>
        Public Property origin As Origin99Minutos
        <JsonProperty("destination")>
        Public Property destination As Destination99Minutos
        <JsonProperty("items")>
        Public Property items As List(Of Item)

    End Class

    ''' <summary>
    ''' The amount and its currency code are strings, so a value such as "150.00" goes out as a JSON
    ''' string, formatted exactly as the caller supplies it.
    ''' </summary>
    Public Class Amount
        <JsonProperty("value")>
        Public Property value As String
        <JsonProperty("currency")>
        Public Property currency As String
    End Class

    Public Class Destination99Minutos
        <JsonProperty("fiscalData")>
        Public Property fiscalData As FiscalData
        <JsonProperty("address")>
        Public Property address As String
        <JsonProperty("country")>
        Public Property country As String
    End Class


    Public Class Dimensions99Minutos
        <JsonProperty("weight")>
        Public Property weight As String
        <JsonProperty("length")>
        Public Property length As String
        <JsonProperty("width")>
        Public Property width As String
        <JsonProperty("height")>
        Public Property height As String
    End Class

    Public Class FiscalData
        <JsonProperty("rfc")>
        Public Property rfc As String
        <JsonProperty("fiscalResidence")>
        Public Property fiscalResidence As String
        <JsonProperty("name")>
        Public Property name As String
    End Class


    Public Class Item
        <JsonProperty("quantity")>
        Public Property quantity As String
        <JsonProperty("size")>
        Public Property size As String
        <JsonProperty("description")>
        Public Property description As String
        <JsonProperty("dimensions")>
        Public Property dimensions As Dimensions99Minutos
        <JsonProperty("amount")>
        Public Property amount As Amount
        <JsonProperty("unitCode")>
        Public Property unitCode As String
        <JsonProperty("productCode")>
        Public Property productCode As String
        <JsonProperty("materialType")>
        Public Property materialType As MaterialType
    End Class

    ''' <summary>
    ''' isDangerousMaterial is a plain Boolean, so it is always written and is false unless set;
    ''' cveDangerousMaterial is a separate string sent alongside it.
    ''' </summary>
    Public Class MaterialType
        <JsonProperty("isDangerousMaterial")>
        Public Property isDangerousMaterial As Boolean
        <JsonProperty("cveDangerousMaterial")>
        Public Property cveDangerousMaterial As String
    End Class

    Public Class Origin99Minutos
        <JsonProperty("fiscalData")>
        Public Property fiscalData As FiscalData
        <JsonProperty("address")>
        Public Property address As String
        <JsonProperty("country")>
        Public Property country As String
    End Class

    ''' <summary>
    ''' The recipient carries only rfc and name, which is FiscalData without fiscalResidence, and it
    ''' sits at the top level of the request rather than inside origin or destination.
    ''' </summary>
    Public Class Recipient
        <JsonProperty("rfc")>
        Public Property rfc As String
        <JsonProperty("name")>
        Public Property name As String
    End Class

    Public Class ResponseCartaPorte

    End Class
End Namespace
