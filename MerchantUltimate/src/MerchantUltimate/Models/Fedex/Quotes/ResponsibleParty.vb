Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Party made of an address and an AccountNumber; either may be Nothing.
    ''' </summary>
    Public Class ResponsibleParty

        ''' <summary>
        ''' Property Code: address
        ''' </summary>
        Public Property address As Address

        ''' <summary>
        ''' Property Code: accountNumber
        ''' </summary>
        Public Property accountNumber As AccountNumber

    End Class
End Namespace
