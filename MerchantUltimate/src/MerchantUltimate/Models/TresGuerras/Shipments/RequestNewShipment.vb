' Carries a new shipment request with the rate request's package, postal code, flag, VAT, declared
' value and access fields, plus reference, observation, sender and recipient objects and a
' DetalleCCP list. Except for those objects and the list, values are strings.
Namespace MerchantUltimate.Models.TresGuerras.Shipments
Public Class RequestNewShipment
    Public Property no_bultos_1 As String

    Public Property contenido_1 As String

    Public Property clase_bultos_1 As String

    ''' <summary>
    ''' Permite actualizar los bultos y pesos volumétricos
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property detalleCCP As List(Of DetalleCCP)

    Public Property cp_origen As String

    Public Property cp_destino As String

    Public Property bandera_recoleccion As String

    Public Property bandera_ead As String

    Public Property retencion_iva_cliente As String

    Public Property referencia As String

    Public Property observacion As String

    Public Property valor_declarado As String

    Public Property aRemitente As ARemitente

    Public Property aDestinatario As ADestinatario

    Public Property Access_Usr As String

    Public Property Access_Pass As String
End Class
End Namespace
