Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Same shape as Weight, but kept as its own type for rated package charges.
    ''' </summary>
    Public Class BillingWeight
        ''' <summary>
        ''' Property Code: units
        ''' </summary>
        Public Property units As String

        ''' <summary>
        ''' Property Code: value
        ''' </summary>
        Public Property value As Double

    End Class
End Namespace
