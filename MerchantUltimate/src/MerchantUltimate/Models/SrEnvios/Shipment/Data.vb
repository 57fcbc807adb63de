Namespace MerchantUltimate.Models.SrEnvios.Shipment
''' <summary>
''' El envio creado (data) y las tarifas que lo acompañan (included); cada tarifa trae los
''' mismos atributos que una cotizacion (Quotes.ResponseRates).
''' </summary>
Public Class Data
    Public Property id As String
    Public Property type As String
End Class

Public Class Included
    Public Property id As String
    Public Property type As String
    Public Property attributes As Quotes.ResponseRates
End Class
End Namespace
