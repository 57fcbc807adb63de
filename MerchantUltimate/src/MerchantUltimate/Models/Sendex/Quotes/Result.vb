' Pairs an integer result code with its text description.
Namespace MerchantUltimate.Models.Sendex.Quotes
Public Class Result
    Public Property result As Integer
    Public Property description As String
End Class
End Namespace
