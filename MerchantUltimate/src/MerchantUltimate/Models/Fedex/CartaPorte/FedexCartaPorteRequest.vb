' Defines the objects for a carta porte request and its response. RequestCartaPorte wraps a
' CustomerCartaPorteFDX, which holds a guia string, an Ubicaciones list of origin and destination
' pairs, and a Mercancias block. That block lists each good with its quantity, unit key, weight in
' kilograms, value and currency. The request classes use auto-implemented properties and the
' response class uses explicit backing fields, but both only store and return values.
' ResponseCartaPorte returns a status, a message and an awbNumber, all as strings.
Namespace MerchantUltimate.Models.Fedex.CartaPorte

#Region "Request"

#Region "Variables"

    Public Class RequestCartaPorte
        Public Property customerCartaPorteFDX As CustomerCartaPorteFDX
    End Class

    Public Class CustomerCartaPorteFDX
        Public Property guia As String
        Public Property ubicaciones As Ubicaciones
        Public Property mercancias As Mercancias
    End Class

    Public Class Destino

#Region "PropiedadesPublicas"
        Public Property rfcDestinatario As String
        Public Property residenciaFiscal As String

#End Region

    End Class

    Public Class Mercancias

#Region "PropiedadesPublicas"
        ''' <summary>
        ''' The total is a separate Integer, and nothing here keeps it equal to the number of
        ''' entries in mercancia, so whoever fills the request must set both.
        ''' </summary>
        Public Property numTotalMercancias As Integer
        Public Property mercancia As List(Of Mercancium)

#End Region

    End Class

    Public Class Mercancium

#Region "PropiedadesPublicas"
        Public Property bienesTransp As String
        Public Property descripcion As String
        Public Property cantidad As Integer
        Public Property claveUnidad As String
        ''' <summary>
        ''' Weight and value are Doubles and the currency is a separate string, and these classes do
        ''' no rounding or conversion.
        ''' </summary>
        Public Property pesoEnKg As Double
        Public Property valorMercancia As Double
        Public Property moneda As String
        Public Property embalaje As String

#End Region

    End Class

    Public Class Origen

#Region "VariablesPublicas"
        Public Property rfcRemitente As String
        Public Property numRegIdTrib As String
        Public Property residenciaFiscal As String
#End Region

    End Class

    Public Class Ubicacion

#Region "PropiedadesPublicas"
        Public Property origen As Origen
        Public Property destino As Destino

#End Region

    End Class

    Public Class Ubicaciones

#Region "PropiedadesPublicas"
        Public Property ubicacion As List(Of Ubicacion)

#End Region

    End Class

#End Region

#End Region

#Region "Response"

    Public Class ResponseCartaPorte

#Region "VariablesLocal"
        Private _status As String
        Private _message As String
        Private _awbNumber As String
#End Region

#Region "PropiedadesPublicas"
        Public Property status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

        Public Property message() As String
            Get
                Return _message
            End Get
            Set(ByVal value As String)
                _message = value
            End Set
        End Property

        Public Property awbNumber() As String
            Get
                Return _awbNumber
            End Get
            Set(ByVal value As String)
                _awbNumber = value
            End Set
        End Property
#End Region

    End Class

#End Region

End Namespace
