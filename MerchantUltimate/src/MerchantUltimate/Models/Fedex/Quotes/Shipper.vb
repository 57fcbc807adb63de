Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Shipper holds only an address, the same shape as Recipient.
    ''' </summary>
    Public Class Shipper
        ''' <summary>
        ''' Property Code: address
        ''' </summary>
        Public Property address As Address
    End Class
End Namespace
