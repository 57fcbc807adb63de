' Holds contact fields as plain strings, with no format checks on the email or phone.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class Contact
    Public Property personName As String
    Public Property emailAddress As String
    Public Property phoneNumber As String
    Public Property companyName As String
End Class
End Namespace
