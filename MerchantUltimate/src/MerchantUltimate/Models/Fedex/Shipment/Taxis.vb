' One itemized tax entry with type, description and a Double amount.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class Taxis

    Public Property type As String

    Public Property description As String

    Public Property amount As Double
End Class
End Namespace
