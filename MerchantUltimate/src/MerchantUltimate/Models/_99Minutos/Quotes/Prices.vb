' Breaks down a quoted price into its charges and total. Each field is a non-nullable Double, so a
' key missing from the JSON leaves that field at 0.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Quotes

    Public Class Prices

        <JsonProperty("flat")>
        Public Property flat As Double

        <JsonProperty("cityToCity")>
        Public Property cityToCity As Double

        <JsonProperty("cashOnDelivery")>
        Public Property cashOnDelivery As Double

        <JsonProperty("insurance")>
        Public Property insurance As Double

        <JsonProperty("iva")>
        Public Property iva As Double

        <JsonProperty("total")>
        Public Property total As Double
    End Class
End Namespace
