' Describes a package entry by quantity, weight and weight unit, contents, and size, reusing the
' Quotes Dimensions type for the size.
Namespace MerchantUltimate.Models.Castores.Shipment
Public Class Package
    Public Property id_commodity As String
    Public Property weight_unit As String
    Public Property mpSat As String
    Public Property content As String
    Public Property [type] As Double
    Public Property quantity As Integer
    Public Property weight As Double
    Public Property dimensions As Quotes.Dimensions
End Class


End Namespace
