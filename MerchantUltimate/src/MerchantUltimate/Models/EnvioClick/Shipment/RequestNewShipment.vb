' Data shapes for booking a shipment from a chosen rate: the rate id, a caller reference, pickup
' and insurance flags, and the package, origin and destination. Item describes one content line by
' declared value and unit count.
Namespace MerchantUltimate.Models.EnvioClick.Shipment
Public Class RequestNewShipment


    Public Property idRate As Integer


    Public Property myShipmentReference As String


    Public Property requestPickup As Boolean


    Public Property pickupDate As String


    Public Property insurance As Boolean


    Public Property package As Package


    Public Property origin As Origin


    Public Property destination As Destination


End Class

Public Class Item


    Public Property c_ClaveUnidadPeso As String


    Public Property c_ClaveProdServCP As String


    ''' <summary>
    ''' Typed Object, so any value, including Nothing, is accepted here without compile-time type
    ''' checking.
    ''' </summary>
    Public Property c_MaterialPeligroso As Object


    Public Property c_TipoEmbalaje As Object


    Public Property contentValue As Double


    Public Property units As Integer


End Class

End Namespace
