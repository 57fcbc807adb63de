' Pairs a postal code with a country, both stored as plain strings.
Namespace MerchantUltimate.Models.Castores.Quotes
Public Class [To]
    Public Property postal_code As String
    Public Property country As String
End Class

End Namespace
