' Holds an issued access token, its token type and an Integer expires_in value.
Namespace MerchantUltimate.Models.Sendex.Token
Public Class ResponseToken
    Public Property access_token As String
    Public Property token_type As String
    Public Property expires_in As Integer
End Class
End Namespace
