' Models a rate-quote request made of an account number, four string-coded shipping options,
' origin and destination addresses, and a list of packages. Each package carries a declared value
' plus its size and weight. Destino reaches its postal code through a nested Domicilio.
Namespace MerchantUltimate.Models.AMPM.Quotes

    Public Class RequestRates
        Public Property Cuenta As Double
        Public Property Opciones As Opciones
        Public Property Origen As Origen
        Public Property Destino As Destino
        Public Property Detalle As List(Of Detalle)
    End Class


    Public Class Destino
        Public Property Domicilio As Domicilio
    End Class

    ''' <summary>
    ''' One entry per package; the declared value is kept as text, while size and weight are numeric
    ''' Doubles.
    ''' </summary>
    Public Class Detalle
        Public Property ValorDeclarado As String
        Public Property Dimensiones As Dimensiones
    End Class

    Public Class Dimensiones
        Public Property Largo As Double
        Public Property Alto As Double
        Public Property Ancho As Double
        Public Property Peso As Double
    End Class

    Public Class Domicilio
        Public Property CodigoPostal As String
    End Class


    Public Class Opciones
        Public Property TipoEnvio As String
        Public Property TipoEntrega As String
        Public Property TipoServicio As String
        Public Property TipoCobro As String
    End Class

End Namespace
