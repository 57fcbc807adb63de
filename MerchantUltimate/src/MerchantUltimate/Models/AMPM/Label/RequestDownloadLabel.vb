' Holds a tracking number and print type for requesting a label.
Namespace MerchantUltimate.Models.AMPM.Label

    Public Class RequestDownloadLabel
        Public Property Guia As String
        Public Property TipoImpresion As String
    End Class

End Namespace
