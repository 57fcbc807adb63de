' Carries the result of a token request: the access token and its type, an expiry given both as an
' integer and as text, plus message and status fields.
Namespace MerchantUltimate.Models.Castores.Token
Public Class ResponseToken
    Public Property token_access As String
    Public Property token_type As String
    Public Property type_charge As String
    Public Property expired_time As Integer
    Public Property expired_at As String
    Public Property message As String
    Public Property userRecordExists As Boolean
    Public Property idToken As String
End Class
End Namespace
