' Carries OAuth 2.0 token response fields; expires_in is a lifetime in seconds.
Namespace MerchantUltimate.Models.Fedex.Token
Public Class ResponseToken
    Public Property access_token As String

    Public Property token_type As String

    Public Property expires_in As Integer

    Public Property scope As String
End Class
End Namespace
