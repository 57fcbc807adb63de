' Carries one quoted rate: package count, weight and volume, a charge breakdown running from
' freight through discount, retention and tax, with its currency, and the promised delivery date,
' days, hours and latest hour.
Namespace MerchantUltimate.Models.AMPM.Quotes
Public Class ResponseRates
    Public Property tipoGuia As String
    Public Property zona As String
    Public Property tipoServicioId As Integer
    Public Property tipoServicio As String
    Public Property paquetes As Integer
    Public Property peso As Double
    Public Property volumen As Double
    Public Property flete As Double
    Public Property combustible As Double
    Public Property servicio As Double
    Public Property descuento As Double
    Public Property subTotal As Double
    Public Property retencion As Double
    Public Property iVA As Double
    ''' <summary>
    ''' total is read as given; nothing here adds up the charge fields to check it.
    ''' </summary>
    Public Property total As Double
    Public Property moneda As String
    Public Property fCompromisoEntrega As Date
    Public Property diasCompromiso As Integer
    Public Property horasComprimiso As Integer
    Public Property hMaximaCompromiso As String
End Class
End Namespace
