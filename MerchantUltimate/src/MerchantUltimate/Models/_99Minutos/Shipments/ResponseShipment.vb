' Maps a shipment response whose "message" key holds a list. Each entry pairs a text message, also
' keyed "message", with a reason object holding the counter, Trackingid, Clienid and creation
' time. Created is non-nullable, so a missing value leaves its default.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Shipments

    Public Class ResponseShipment

        <JsonProperty("message")>
        Public Property Message As List(Of Message)
    End Class

    Public Class Message

        <JsonProperty("message")>
        Public Property MessageMessage As String

        <JsonProperty("reason")>
        Public Property Reason As Reason
    End Class

    Public Class Reason

        <JsonProperty("counter")>
        Public Property Counter As String
        <JsonProperty("trackingid")>
        Public Property Trackingid As String

        <JsonProperty("clienid")>
        Public Property Clienid As String


        <JsonProperty("created")>
        Public Property Created As DateTimeOffset

    End Class

End Namespace
