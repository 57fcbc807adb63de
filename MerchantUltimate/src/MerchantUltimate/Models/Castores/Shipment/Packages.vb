' Plain holder grouping a declared value, a reference string and a list of Package entries.
Namespace MerchantUltimate.Models.Castores.Shipment
Public Class Packages
    Public Property declared_value As Double
    Public Property reference As String
    Public Property package As List(Of Package)
End Class
End Namespace
