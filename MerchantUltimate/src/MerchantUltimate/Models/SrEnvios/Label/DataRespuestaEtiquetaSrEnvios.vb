Namespace MerchantUltimate.Models.SrEnvios.Label
''' <summary>
''' El objeto data de la respuesta de etiqueta: su id y sus atributos (guia, url de la etiqueta).
''' </summary>
Public Class DataRespuestaEtiquetaSrEnvios
    Public Property id As String
    Public Property type As String
    Public Property attributes As AttributesRespuestaEtiquetaSrEnvios
End Class
End Namespace
