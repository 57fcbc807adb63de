' Plain shipment-parcel measurement holder; every dimension, including weigth, is a whole Integer.
Namespace MerchantUltimate.Models.Sendex.Shipment
Public Class Parcel
    Public Property high As Integer
    Public Property length As Integer
    Public Property weigth As Integer
    Public Property width As Integer
End Class
End Namespace
