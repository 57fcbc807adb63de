' Defines the shapes for downloading a label: the request sends a list of counter strings plus
' base64, size and orientation options, and the response reads back the pdf field as a string.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models._99Minutos.Labels
    Public Class RequestDownloadLabel

        <JsonProperty("counter")>
        Public Property Counter As List(Of String)

        <JsonProperty("base64")>
        Public Property Base64 As Boolean

        <JsonProperty("size")>
        Public Property Size As String

        <JsonProperty("orientation")>
        Public Property Orientation As String

    End Class

    Public Class ResponseDownloadLabel
        <JsonProperty("pdf")>
        Public Property Pdf As String
    End Class
End Namespace
