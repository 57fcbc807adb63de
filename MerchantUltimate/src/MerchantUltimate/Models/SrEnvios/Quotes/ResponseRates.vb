' Holds one shipping rate quote: provider, service level, transit days and its price parts.
Namespace MerchantUltimate.Models.SrEnvios.Quotes
Public Class ResponseRates
    ''' <summary>
    ''' The local amount and the total price are kept as text, while the other charges are Double,
    ''' so these two must be parsed before any arithmetic.
    ''' </summary>
    Public Property amount_local As String
    Public Property currency_local As String
    Public Property provider As String
    Public Property service_level_name As String
    Public Property service_level_code As String
    Public Property days As Integer
    Public Property ferri_price As Double
    Public Property insurance_fee As Double
    Public Property out_of_area_service As Boolean
    Public Property out_of_area_pricing As Double
    Public Property total_pricing As String
    Public Property is_ocurre As Boolean
    Public Property extra_dimension_price As Double
End Class
End Namespace
