' Data holder for a token reply read with Newtonsoft.Json, each property named as its JSON key.
Imports Newtonsoft.Json

Namespace MerchantUltimate.Models.T1Envios.Token
Public Class ResponseToken
    Public Property access_token As String
    Public Property expires_in As Integer
    Public Property refresh_expires_in As Integer
    Public Property refresh_token As String
    Public Property token_type As String
    ''' <summary>
    ''' The hyphenated key cannot be a VB name, so the attribute maps it.
    ''' </summary>
    <JsonProperty("not-before-policy")> Public Property notbeforepolicy As Integer
    Public Property session_state As String
    Public Property scope As String
End Class
End Namespace
