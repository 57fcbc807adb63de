Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Aviso que acompaña una respuesta de tarifas (Output.alerts).
    ''' </summary>
    Public Class Alert
        Public Property code As String

        Public Property message As String

        Public Property alertType As String

    End Class
End Namespace
