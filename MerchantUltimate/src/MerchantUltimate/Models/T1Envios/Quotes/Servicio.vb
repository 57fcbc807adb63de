' Holds one service entry as plain properties: costs, delivery dates, negotiation figures,
' insurance, package weight and dimensions, and a token. It stores values only and never computes
' or checks them.
Namespace MerchantUltimate.Models.T1Envios.Quotes
Public Class Servicio
    Public Property servicio As String
    Public Property tipo_servicio As String
    Public Property total_paquetes As Integer
    Public Property costo_mensajeria As Double
    Public Property costo_total As Double
    ''' <summary>
    ''' Dates are kept as String, so no date parsing or validation happens in this type.
    ''' </summary>
    Public Property fecha_mensajeria_entrega As String
    Public Property fecha_claro_entrega As String
    Public Property dias_entrega As Integer

    Public Property negociacion_id As Integer
    Public Property porcentaje_negociacion As Integer
    Public Property id_configuracion As Integer
    Public Property costo_negociacion As Double

    Public Property porcentaje_seguro As String
    ''' <summary>
    ''' Declared As Object, unlike the Double costo_total_seguro, so callers must check the stored
    ''' value's type before reading it.
    ''' </summary>
    Public Property costo_seguro As Object
    Public Property valor_paquete As Object
    Public Property moneda As String
    Public Property peso As Integer
    Public Property peso_volumetrico As Integer
    Public Property peso_unidades As String
    Public Property largo As Integer
    Public Property ancho As Integer
    Public Property alto As Integer
    Public Property costo_zona_extendida As Double
    Public Property costo_total_seguro As Double
    Public Property token As String

End Class
End Namespace
