' Holds four integer parcel measures, so fractional sizes or weights can't be carried.
Namespace MerchantUltimate.Models.Sendex.Quotes
Public Class Parcel
    Public Property high As Integer
    Public Property length As Integer
    Public Property weigth As Integer
    Public Property width As Integer
End Class
End Namespace
