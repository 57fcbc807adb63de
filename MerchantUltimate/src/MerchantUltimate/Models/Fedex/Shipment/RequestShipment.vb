' Bundles the requested shipment with the account number and label options, and oneLabelAtATime
' stays False unless set.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class RequestShipment
    Public Property mergeLabelDocOption As String
    Public Property requestedShipment As RequestedShipment
    Public Property labelResponseOptions As String
    Public Property accountNumber As AccountNumber
    Public Property oneLabelAtATime As Boolean

End Class
End Namespace
