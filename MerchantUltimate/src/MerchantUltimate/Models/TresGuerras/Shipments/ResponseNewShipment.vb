' Carries the reply to a shipment request as string properties, so amounts and statuses stay text
' for the caller to parse. Under Json.NET's default mapping, each property binds to the JSON key
' of the same name.
Imports Newtonsoft.Json
Namespace MerchantUltimate.Models.TresGuerras.Shipments
Public Class ResponseNewShipment
    Public Property flete As String
    Public Property recoleccion As String
    Public Property entrega_ad As String
    Public Property maniobras_ocurre As String
    Public Property seguro As String
    Public Property cpac As String
    Public Property otros As String
    Public Property t_importe As String
    Public Property iva As String
    Public Property iva_r_cliente As String
    Public Property total As String
    Public Property tarifa_unica As String
    Public Property status_guardar As String
    Public Property message_guardar As String
    Public Property numero_rastreo As String
    ''' <summary>
    ''' Stays Nothing if the reply omits this key.
    ''' </summary>
    Public Property etiqueta As List(Of String)
    Public Property orden As String
    ''' <summary>
    ''' The brackets let a VB keyword serve as the property name error.
    ''' </summary>
    Public Property [error] As String
    Public Property descripcion_error As String
    Public Property sucursal_entrega As String


End Class
End Namespace
