' Wraps a single Domicilio as the origin address of a quote.
Namespace MerchantUltimate.Models.AMPM.Quotes
Public Class Origen
    Public Property Domicilio As Domicilio
End Class
End Namespace
