' Holds a postal address with street lines as a list, and residential stays False unless set.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class Address
    Public Property streetLines As List(Of String)
    Public Property city As String
    Public Property stateOrProvinceCode As String
    Public Property postalCode As String
    Public Property countryCode As String
    Public Property residential As Boolean
End Class
End Namespace
