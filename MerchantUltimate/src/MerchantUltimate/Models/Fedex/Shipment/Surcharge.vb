' One itemized surcharge with type, level, description and a Double amount, none of them
' validated.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class Surcharge

    Public Property surchargeType As String

    Public Property level As String

    Public Property description As String

    Public Property amount As Double
End Class
End Namespace
