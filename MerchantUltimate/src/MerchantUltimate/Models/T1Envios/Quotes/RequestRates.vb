Namespace MerchantUltimate.Models.T1Envios.Quotes
''' <summary>
''' Peticion de cotizacion (medidas en cm, peso en kg) y su respuesta: una cotizacion por
''' paqueteria (detail), cada una con sus servicios por nombre.
''' </summary>
Public Class RequestRates
    Public Property codigo_postal_origen As String
    Public Property codigo_postal_destino As String
    Public Property peso As Integer
    Public Property largo As Integer
    Public Property alto As Integer
    Public Property ancho As Integer
    Public Property dias_embarque As Integer
    Public Property seguro As Boolean
    Public Property tipo_paquete As Integer
    Public Property valor_paquete As Double
    Public Property comercio_id As String
End Class

Public Class ResponseRates
    Public Property success As Boolean
    Public Property message As String
    Public Property detail As List(Of Detail)
End Class

Public Class Cotizacion
    Public Property servicios As Dictionary(Of String, Servicio)
End Class
End Namespace
