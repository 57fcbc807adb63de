Namespace MerchantUltimate.Models.Castores.Shipment
''' <summary>
''' Quien envia (origin) y quien recibe (destination) en la peticion de guia.
''' </summary>
Public Class Origin
    Public Property name As String
    Public Property company As String
    Public Property phone As String
    Public Property email As String
    Public Property street As String
    Public Property ext_number As String
    Public Property neighborhood As String
    Public Property city As String
    Public Property state As String
    Public Property postal_code As String
    Public Property country As String
    Public Property reference As String
End Class

Public Class Destination
    Inherits Origin
End Class
End Namespace
