Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Body of a rate reply: alerts and rate details as lists, and quoteDate kept as text, not a
    ''' parsed date.
    ''' </summary>
    Public Class Output
        ''' <summary>
        ''' Property Code: alerts
        ''' </summary>
        Public Property alerts As List(Of Alert)

        ''' <summary>
        ''' Property Code: rateReplyDetails
        ''' </summary>
        Public Property rateReplyDetails As List(Of RateReplyDetail)

        ''' <summary>
        ''' Property Code: quoteDate
        ''' </summary>
        Public Property quoteDate As String

        ''' <summary>
        ''' Property Code: encoded
        ''' </summary>
        Public Property encoded As Boolean

    End Class
End Namespace
