' Holds a rate quote reply: charge parts (freight, pickup, delivery, handling, insurance, others),
' subtotal, VAT, retained VAT and total, plus error fields, weight, tracking number and transit
' days. Every value is a string, so any arithmetic needs parsing first.
Namespace MerchantUltimate.Models.TresGuerras.Quotes
Public Class ResponseRates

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

    ''' <summary>
    ''' Brackets let the reserved word Error serve as the property name.
    ''' </summary>
    Public Property [error] As String

    Public Property descripcion_error As String

    Public Property t_peso As String

    Public Property numero_rastreo As String

    Public Property dias_transito As String

    Public Property dias_entrega_ead As String

    Public Property sucursal_entrega As String
End Class
End Namespace
