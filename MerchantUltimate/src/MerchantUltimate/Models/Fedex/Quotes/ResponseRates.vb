Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Top-level rate reply: a transaction id plus the Output with rates and alerts.
    ''' </summary>
    Public Class ResponseRates
        ''' <summary>
        ''' Property Code: transactionId
        ''' </summary>
        Public Property transactionId As String

        ''' <summary>
        ''' Property Code: output
        ''' </summary>
        Public Property output As Output

    End Class
End Namespace
