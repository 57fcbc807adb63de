' Holds one item line inside a package: unit count, weight unit and product each as a key and
' name, a dangerous-goods value and content value.
Namespace MerchantUltimate.Models.EnvioClick.Shipment.Response
Public Class Item
    Public Property number_of_units As Double
    Public Property weight_unit_key As String
    Public Property weight_unit_name As String
    Public Property product_key As String
    Public Property product_name As String
    Public Property is_dangerous As Double
    Public Property content_value As Double
End Class
End Namespace
