Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' One package in a rate answer. groupNumber and sequenceNumber default to 0, and
    ''' packageRateDetail holds the charges and may be Nothing.
    ''' </summary>
    Public Class RatedPackage
        ''' <summary>
        ''' Property Code: groupNumber
        ''' </summary>
        Public Property groupNumber As Integer

        ''' <summary>
        ''' Property Code: effectiveNetDiscount
        ''' </summary>
        Public Property effectiveNetDiscount As Double

        ''' <summary>
        ''' Property Code: packageRateDetail
        ''' </summary>
        Public Property packageRateDetail As PackageRateDetail

        ''' <summary>
        ''' Property Code: sequenceNumber
        ''' </summary>
        Public Property sequenceNumber As Integer

    End Class
End Namespace
