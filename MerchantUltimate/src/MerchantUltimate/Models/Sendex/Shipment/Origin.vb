Namespace MerchantUltimate.Models.Sendex.Shipment
''' <summary>
''' Remitente (Origin) y destinatario (Target) de la guia; el destinatario lleva ademas el numero
''' interior.
''' </summary>
Public Class Origin
    Public Property city As String
    Public Property company As String
    Public Property country As String
    Public Property name As String
    Public Property email As String
    Public Property rfc As String
    Public Property phone As String
    Public Property reference As String
    Public Property state As String
    Public Property street As String
    Public Property externalNumber As String
    Public Property suburb As String
    Public Property CP As String
    Public Property stateOrProvinceCode As String
End Class

Public Class Target
    Inherits Origin
    Public Property internalNumber As String
End Class
End Namespace
