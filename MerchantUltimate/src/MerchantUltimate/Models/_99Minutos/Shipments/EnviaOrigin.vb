' Carries the sender's contact and address details as plain strings, serialized as the "origin"
' object of RequestShipment and matching the destination model field for field. Only the "country"
' key is shared with the destination, while every other key carries a Sender or Origin suffix.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Shipments

    Public Class EnviaOrigin

        <JsonProperty("sender")>
        Public Property Sender As String

        <JsonProperty("nameSender")>
        Public Property NameSender As String

        <JsonProperty("lastNameSender")>
        Public Property LastNameSender As String

        <JsonProperty("emailSender")>
        Public Property EmailSender As String

        <JsonProperty("phoneSender")>
        Public Property PhoneSender As String

        <JsonProperty("addressOrigin")>
        Public Property AddressOrigin As String

        <JsonProperty("numberOrigin")>
        Public Property NumberOrigin As String

        <JsonProperty("codePostalOrigin")>
        Public Property CodePostalOrigin As String

        <JsonProperty("country")>
        Public Property EnviaCountry As String
    End Class
End Namespace
