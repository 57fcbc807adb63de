' Defines the JSON body for a rate quote. RequestRates nests an origin address (From), a
' destination that has only a postal code and country ([To]), option flags (Conf), a list of
' Item_m lines and a shipping type id. Each property names its JSON key through JsonProperty, so
' renaming a Visual Basic property leaves the wire format unchanged. Null reference-typed values
' are left out, but Integer, Double and Boolean properties can never be null, so they are always
' written. Billing maps price amounts using the same pattern.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.CodigoEnvio.Quotes
Public Class RequestRates

    <JsonProperty("from", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property from As From

    ''' <summary>
    ''' The brackets escape the Visual Basic keyword To, while the JSON key stays lowercase "to".
    ''' </summary>
    <JsonProperty("to", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property [to] As [To]

    <JsonProperty("conf", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property conf As Conf

    <JsonProperty("items", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property items As List(Of Item_m)

    ''' <summary>
    ''' An Integer cannot be Nothing, so Ignore has no effect here: an unset value is written as
    ''' "shipping_type_id":0.
    ''' </summary>
    <JsonProperty("shipping_type_id", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property shipping_type_id As Integer

End Class

Public Class Conf

    ''' <summary>
    ''' Both flags default to False and are always emitted. A request that sets no option still
    ''' sends assurance false and backAndForth false.
    ''' </summary>
    <JsonProperty("assurance", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property assurance As Boolean

    <JsonProperty("backAndForth", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property backAndForth As Boolean

End Class

Public Class From

    <JsonProperty("street", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property street As String

    <JsonProperty("number", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property number As String

    <JsonProperty("floor", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property floor As String

    <JsonProperty("apartment", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property apartment As String

    <JsonProperty("city", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property city As String

    <JsonProperty("state", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property state As String

    <JsonProperty("postalCode", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property postalCode As String

    <JsonProperty("country", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property country As String

End Class

Public Class Item_m

    <JsonProperty("description", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property description As String

    <JsonProperty("referenceCode", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property referenceCode As String

    ''' <summary>
    ''' Typed as Object, so any assigned value is serialized by its runtime type. Only Nothing is
    ''' dropped.
    ''' </summary>
    <JsonProperty("serialNumber", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property serialNumber As Object

    ''' <summary>
    ''' Whole numbers only. Unlike weight, a fractional amount such as 10.5 cannot be stored here.
    ''' </summary>
    <JsonProperty("price", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property price As Integer

    <JsonProperty("currency", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property currency As String

    <JsonProperty("weight", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property weight As Double

    ''' <summary>
    ''' Dimensions are Integers and default to 0, so they are always written, even when unset.
    ''' </summary>
    <JsonProperty("length", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property length As Integer

    <JsonProperty("width", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property width As Integer

    <JsonProperty("height", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property height As Integer

    <JsonProperty("quantity", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property quantity As Integer


End Class

''' <summary>
''' Holds far less than From: only the postal code and country are sent for the destination.
''' </summary>
Public Class [To]

    <JsonProperty("postalCode", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property postalCode As String

    <JsonProperty("country", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property country As String

End Class

''' <summary>
''' net_price holds whole numbers only, while taxes and gross_price are Doubles. All three are
''' always written, even when left at 0.
''' </summary>
Public Class Billing

    <JsonProperty("net_price", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property net_price As Integer

    <JsonProperty("taxes", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property taxes As Double

    <JsonProperty("gross_price", NullValueHandling:=NullValueHandling.Ignore)>
    Public Property gross_price As Double

End Class


End Namespace
