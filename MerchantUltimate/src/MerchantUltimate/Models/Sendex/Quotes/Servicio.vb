' Describes one quoted service by its identifying strings, an expected delivery date and a Double
' rate.
Namespace MerchantUltimate.Models.Sendex.Quotes
Public Class Servicio
    Public Property provider As String
    Public Property service_code As String
    Public Property service_name As String
    Public Property coverage As String
    Public Property deliveryDate As DateTime
    Public Property rate As Double
End Class
End Namespace
