Namespace MerchantUltimate.Models.TresGuerras.Shipments
''' <summary>
''' Datos de quien envia (aRemitente) y de quien recibe (aDestinatario).
''' </summary>
Public Class ARemitente
    Public Property nombre As String
    Public Property rfc As String
    Public Property calle As String
    Public Property num_ext As String
    Public Property colonia As String
    Public Property ciudad As String
    Public Property estado As String
    Public Property cp As String
    Public Property telefono As String
    Public Property email As String
End Class

Public Class ADestinatario
    Inherits ARemitente
End Class
End Namespace
