' Groups the optional shipment flags: a hazmat Boolean and two pickup-office fields held as
' strings.
Namespace MerchantUltimate.Models.Castores.Shipment
Public Class AdditionalServices
    Public Property hazmat As Boolean
    Public Property pickupAtBranchOffice As String
    Public Property pickupOffice As String
End Class


End Namespace
