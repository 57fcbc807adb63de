' Holds one priced rate as a flat set of public properties with no logic of its own. Each charge
' is a separate Double. Nothing here computes the subtotals or the total, so every figure is
' stored exactly as it is set.
Namespace MerchantUltimate.Models.Castores.Quotes
#Disable Warning BC42016
Public Class RateDetail
    Public Property service_name As String
    ''' <summary>
    ''' Like insurance further down, this is typed as Object and can hold any value. Callers must
    ''' test its runtime type before doing arithmetic with it.
    ''' </summary>
    Public Property distance As Object
    Public Property base_price As Double
    Public Property sub_total_insurance_price As Double
    Public Property pickup_price As Double
    Public Property delivery_price As Double
    Public Property origin_manipulation_price As Double
    Public Property cdp As Double
    Public Property ferry_price As Double
    Public Property others As Double
    Public Property admon_fin As Double
    Public Property admon_ocurre As Double
    Public Property eye As Double
    Public Property conex As Double
    Public Property evidenceReport As Double
    Public Property tcedis As Double
    Public Property sub_total_price As Double
    Public Property sub_total_iva_price As Double
    Public Property sub_total_iva_ret_price As Double
    Public Property total_price As Double
    Public Property insurance_percentage As Double
    Public Property insurance As Object
    Public Property retencion As String
    Public Property appliesFlatRate As Boolean
    Public Property singleCdpRateApplies As Boolean
End Class
#Enable Warning BC42016

End Namespace
