Namespace MerchantUltimate.Models.T1Envios.Shipments
''' <summary>
''' Albarán record. Property names double as the serialized keys, so renaming one breaks the
''' mapping. The pick-up date stays a string, and a missing bultos count reads as 0.
''' </summary>
Public Class Detail

    ''' <summary>
    ''' 'Número consecutivo del albarán 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property num_orden As Integer

    ''' <summary>
    ''' Número de guía del albarán
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property guia As String

    Public Property file As String

    ''' <summary>
    ''' Número de bultos del albarán
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property paquetes As Integer

    ''' <summary>
    ''' Fecha de recolección del albarán
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property pick_up As String

    ''' <summary>
    ''' Valor Sí o No, dado el número de guía, ¿se generó carta porte del albarán?
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property carta_porte As boolean

End Class
End Namespace
