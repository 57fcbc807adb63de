' Holds one record as plain properties with no logic: identifiers, package data, an international
' flag and a nested Cotizacion.
Namespace MerchantUltimate.Models.T1Envios.Quotes
Public Class Detail
    Public Property id As Integer
    Public Property clave As String
    Public Property comercio As Integer
    Public Property comercio_clave As String
    Public Property paquete As String
    Public Property nivel As String
    ''' <summary>
    ''' Declared As Object, so any value can be stored and callers must cast before use.
    ''' </summary>
    Public Property seguro As Object
    Public Property pedido_comercio As Object
    Public Property envio_internacional As Boolean
    Public Property cotizacion As Cotizacion

End Class
End Namespace
