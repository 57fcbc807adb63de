' Holds the origin zip code as a single string property.
Namespace MerchantUltimate.Models.Sendex.Quotes
Public Class Origin
    Public Property zipCodeOrigin As String
End Class
End Namespace
