' Holds a delivery option's nullable code and its description, both left out of serialized JSON
' when they are null.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Quotes

    Public Class DeliveryType

        <JsonProperty("code", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Code As Long?

        <JsonProperty("description", NullValueHandling:=NullValueHandling.Ignore)>
        Public Property Description As String
    End Class

End Namespace
