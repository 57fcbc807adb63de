' Carries the receiver's contact and address details as plain strings, serialized as the
' "destination" object of RequestShipment. The street number and postal code are text, so leading
' zeros survive the round trip.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Shipments
    Public Class EnviaDestination

        <JsonProperty("receiver")>
        Public Property Receiver As String

        <JsonProperty("nameReceiver")>
        Public Property NameReceiver As String

        <JsonProperty("lastNameReceiver")>
        Public Property LastNameReceiver As String

        <JsonProperty("emailReceiver")>
        Public Property EmailReceiver As String

        <JsonProperty("phoneReceiver")>
        Public Property PhoneReceiver As String

        <JsonProperty("addressDestination")>
        Public Property AddressDestination As String

        <JsonProperty("numberDestination")>
        Public Property NumberDestination As String

        <JsonProperty("codePostalDestination")>
        Public Property CodePostalDestination As String

        ''' <summary>
        ''' Serialized as "country", the same key EnviaOrigin uses; the two live in separate nested
        ''' objects, so they never collide.
        ''' </summary>
        <JsonProperty("country")>
        Public Property EnviaCountry As String
    End Class
End Namespace
