' Groups an origin, a destination and a parcel into one rates request.
Namespace MerchantUltimate.Models.Sendex.Quotes
Public Class RequestRates
    Public Property Origin As Origin
    Public Property Destination As Destination
    Public Property parcel As Parcel
End Class
End Namespace
