' Holds a shipment request as flat properties with no logic. Document and content fields come
' first, then origin and destination groups that match field for field, then pickup, notification
' and commerce settings. Every value is set directly by the caller.
Namespace MerchantUltimate.Models.T1Envios.Shipments
Public Class RequestShipment
    Public Property codificacion As String
    Public Property tipo_documento As String
    Public Property contenido As String

    'Origen
    Public Property nombre_origen As String
    Public Property apellidos_origen As String
    Public Property email_origen As String
    Public Property calle_origen As String
    Public Property numero_origen As String
    Public Property colonia_origen As String
    Public Property telefono_origen As String
    Public Property estado_origen As String
    Public Property municipio_origen As String
    Public Property referencias_origen As String


    'Destino
    Public Property nombre_destino As String
    Public Property apellidos_destino As String
    Public Property email_destino As String
    Public Property calle_destino As String
    Public Property numero_destino As String
    Public Property colonia_destino As String
    Public Property telefono_destino As String
    Public Property estado_destino As String
    Public Property municipio_destino As String
    Public Property referencias_destino As String
    ''' <summary>
    ''' Boolean properties default to False, so generar_recoleccion and tiene_notificacion stay
    ''' False unless the caller sets them.
    ''' </summary>
    Public Property generar_recoleccion As Boolean
    Public Property origen_guia As String
    Public Property tiene_notificacion As Boolean
    Public Property comercio_id As String
    Public Property nombre_comercio_origen As String
    ''' <summary>
    ''' Declared As Object, unlike the String nombre_comercio_origen, so it accepts any value and
    ''' needs a cast when read.
    ''' </summary>
    Public Property nombre_comercio_destino As Object

End Class
End Namespace
