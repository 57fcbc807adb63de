' Label reply: ResponseLabel wraps a data object, and the attributes class records the tracking
' number, label and tracking URLs, timestamps and the rate id.
Namespace MerchantUltimate.Models.SrEnvios.Label
Public Class ResponseLabel
    Public Property data As DataRespuestaEtiquetaSrEnvios

End Class

Public Class AttributesRespuestaEtiquetaSrEnvios

    Public Property created_at As Date

    Public Property updated_at As Date

    ''' <summary>
    ''' Typed as Object, so status can hold a value of any type.
    ''' </summary>
    Public Property status As Object

    Public Property tracking_number As String

    Public Property tracking_status As Object

    Public Property label_url As String

    Public Property tracking_url_provider As String

    ''' <summary>
    ''' Integer, matching RequestLabel.rate_id.
    ''' </summary>
    Public Property rate_id As Integer

    Public Property payload As String

End Class
End Namespace
