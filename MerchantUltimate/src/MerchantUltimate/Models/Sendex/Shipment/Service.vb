' Pairs a parcel id with a service code, both held as Strings.
Namespace MerchantUltimate.Models.Sendex.Shipment
Public Class Service

    Public Property parcel_id As String
    Public Property service_code As String
End Class
End Namespace
