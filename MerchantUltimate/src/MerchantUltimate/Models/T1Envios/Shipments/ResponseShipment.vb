' Holds a shipment reply: a success flag, a message, a location and a Detail record, whose type
' this Imports line brings in from Quotes.
Imports MerchantUltimate.MerchantUltimate.Models.T1Envios.Quotes

Namespace MerchantUltimate.Models.T1Envios.Shipments
Public Class ResponseShipment
    Public Property success As Boolean
    Public Property message As String
    Public Property location As String
    Public Property detail As Detail
End Class
End Namespace
