Namespace MerchantUltimate.Models.EnvioClick.Shipment
''' <summary>
''' Remitente (origin) y destinatario (destination) de RequestNewShipment; la respuesta los
''' regresa igual.
''' </summary>
Public Class Origin
    Public Property company As String
    Public Property rfc As String
    Public Property firstName As String
    Public Property lastName As String
    Public Property email As String
    Public Property phone As String
    Public Property street As String
    ''' <summary>
    ''' number and intNumber are text, so street numbers with letters or leading zeros pass through
    ''' unchanged.
    ''' </summary>
    Public Property number As String
    Public Property intNumber As String
    Public Property suburb As String
    Public Property crossStreet As String
    Public Property reference As String
    Public Property zipCode As String
End Class

''' <summary>
''' Destination adds no members, so sender and recipient carry the same thirteen fields, and a field
''' added to Origin appears in both.
''' </summary>
Public Class Destination
    Inherits Origin
End Class
End Namespace
