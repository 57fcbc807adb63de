' Plain data holder for a tracking request's carrier, codes, event flag and country.
Namespace MerchantUltimate.Models.DHL.Tracking
    Public Class RequestTracking
        Public Property idCarrier As Integer
        ''' <summary>
        ''' Stays Nothing until a list is assigned; nothing here creates one.
        ''' </summary>
        Public Property trackingCodes As List(Of String)
        Public Property showEvent As Boolean
        Public Property countryCode As String
    End Class
End Namespace
