Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Recipient holds only an address, the same shape as Shipper.
    ''' </summary>
    Public Class Recipient

        ''' <summary>
        ''' Property Code: address
        ''' </summary>
        Public Property address As Address
    End Class
End Namespace
