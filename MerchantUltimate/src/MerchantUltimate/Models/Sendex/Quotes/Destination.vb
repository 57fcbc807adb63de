' Holds the destination zip code as a single string property.
Namespace MerchantUltimate.Models.Sendex.Quotes
Public Class Destination
    Public Property zipCodeDestination As String
End Class
End Namespace
