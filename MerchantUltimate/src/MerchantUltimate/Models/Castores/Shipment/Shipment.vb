' Plain holder for a service string and two Saturday-related Boolean flags.
Namespace MerchantUltimate.Models.Castores.Shipment
Public Class Shipment
    Public Property service As String
    Public Property saturday As Boolean
    Public Property validateSaturday As Boolean
End Class
End Namespace
