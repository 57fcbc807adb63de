' Carries the inputs of a rate quote request as strings: one package line (count, content, class),
' origin and destination postal codes and neighborhoods, pickup and delivery flags, VAT retention,
' declared value, and the access user and password.
Namespace MerchantUltimate.Models.TresGuerras.Quotes
Public Class RequestRates
    Public Property no_bultos_1 As String

    Public Property contenido_1 As String

    Public Property clase_bultos_1 As String

    Public Property cp_origen As String

    Public Property cp_destino As String

    Public Property bandera_recoleccion As String

    Public Property bandera_ead As String

    Public Property retencion_iva_cliente As String

    Public Property valor_declarado As String

    Public Property colonia_rem As String

    Public Property colonia_des As String

    Public Property Access_Usr As String

    Public Property Access_Pass As String
End Class
End Namespace
