Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Pairs a numeric value with its units as text; value defaults to 0.
    ''' </summary>
    Public Class Weight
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
