Namespace MerchantUltimate.Models.Castores.Quotes
''' <summary>
''' Medidas de un bulto en centimetros (Package.dimensions, tambien en Shipment.Package).
''' </summary>
Public Class Dimensions
    Public Property length As Double
    Public Property width As Double
    Public Property height As Double
End Class
End Namespace
