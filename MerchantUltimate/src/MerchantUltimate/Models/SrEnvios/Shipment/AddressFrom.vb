Namespace MerchantUltimate.Models.SrEnvios.Shipment
''' <summary>
''' Direccion de origen (address_from) y de destino (address_to) del envio.
''' </summary>
Public Class AddressFrom
    Public Property province As String
    Public Property city As String
    Public Property name As String
    ''' <summary>
    ''' zip is text, so postal codes keep their leading zeros.
    ''' </summary>
    Public Property zip As String
    Public Property country As String
    Public Property address1 As String
    Public Property company As String
    Public Property address2 As String
    Public Property phone As String
    Public Property email As String
End Class

''' <summary>
''' AddressTo keeps all ten address fields and adds reference and contents, which only the
''' destination carries.
''' </summary>
Public Class AddressTo
    Inherits AddressFrom
    Public Property reference As String
    Public Property contents As String
End Class
End Namespace
