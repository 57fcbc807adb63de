' Rate quote request with origin and destination zip codes plus one parcel whose measurements are
' all Strings.
Namespace MerchantUltimate.Models.SrEnvios.Quotes
Public Class RequestRates
        Public Property zip_from As String

        Public Property zip_to As String

    Public Property parcel As Parcel


    End Class
''' <summary>
''' Distinct from the Sendex Parcel, and each size here is held as a String, not an Integer.
''' </summary>
Public Class Parcel

    Public Property weight As String

    Public Property height As String

    Public Property width As String

    Public Property length As String

End Class

End Namespace
