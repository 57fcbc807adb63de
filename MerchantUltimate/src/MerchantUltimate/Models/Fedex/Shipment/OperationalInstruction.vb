' One numbered instruction text, held in an operational detail's list.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class OperationalInstruction
   Public Property number As Integer
   Public Property content As String
End Class
End Namespace
