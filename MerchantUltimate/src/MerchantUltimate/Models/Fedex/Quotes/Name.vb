Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Holds a value together with its type and encoding, all as plain text.
    ''' </summary>
    Public Class Name
        ''' <summary>
        ''' Property Code: type
        ''' </summary>
        Public Property type As String

        ''' <summary>
        ''' Property Code: encoding
        ''' </summary>
        Public Property encoding As String

        ''' <summary>
        ''' Property Code: value
        ''' </summary>
        Public Property value As String

    End Class
End Namespace
