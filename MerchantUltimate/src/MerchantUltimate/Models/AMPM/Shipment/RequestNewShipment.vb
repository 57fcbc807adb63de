' Describes a request to create a shipment and the reply to it. RequestNewShipment ties an account
' and Opciones to an Origen and a Destino, which share the same Domicilio and Telefono shapes. It
' also holds a list of Detalle entries, each pairing an identifier with Dimensiones.
' ResponseNewShipment returns only the guia string.
Namespace MerchantUltimate.Models.AMPM.Shipment
Public Class RequestNewShipment
    Public Property Cuenta As String
    Public Property Opciones As Opciones
    Public Property Referencia1 As String
    Public Property Contiene As String
    Public Property Origen As Origen
    Public Property Destino As Destino
    ''' <summary>
    ''' An empty list or Nothing passes through unchanged, since no count is enforced here.
    ''' </summary>
    Public Property Detalle As List(Of Detalle)
End Class
Public Class Telefono
    Public Property numeroTelefono As String
End Class
Public Class Destino
    Public Property Destinatario As String
    Public Property Domicilio As Domicilio
    Public Property Telefonos As List(Of Telefono)
    Public Property Email As String
    Public Property Referencia As String
End Class
Public Class Detalle
    Public Property Identificador As String
    Public Property Dimensiones As Dimensiones
End Class
Public Class Dimensiones
    Public Property Largo As Double
    Public Property Alto As Double
    Public Property Ancho As Double
    Public Property Peso As Double
End Class

Public Class Domicilio
    Public Property Pais As String
    Public Property Estado As String
    Public Property Ciudad As String
    Public Property Colonia As String
    Public Property CodigoPostal As String
    Public Property Calle As String
    Public Property NumeroInt As String
    Public Property NumeroExt As String
End Class
Public Class Opciones
    Public Property TipoEnvio As String
    Public Property TipoEntrega As String
    Public Property TipoServicio As String
    Public Property TipoCobro As String
End Class
''' <summary>
''' Unlike the Origen in the Quotes namespace, which holds only a Domicilio, this one also carries
''' the sender, phones, email and reference.
''' </summary>
Public Class Origen
    Public Property Remitente As String
    Public Property Domicilio As Domicilio
    Public Property Telefonos As List(Of Telefono)
    Public Property Email As String
    Public Property Referencia As String
End Class
Public Class ResponseNewShipment
    Public Property guia As String
End Class

End Namespace
