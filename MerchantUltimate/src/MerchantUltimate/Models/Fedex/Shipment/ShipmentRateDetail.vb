' Holds one set of rate figures for a shipment: classification strings such as rate type, scale
' and zone, then nested exchange-rate and billing-weight objects, charge totals as Double, and
' itemized lists of surcharges, freight discounts and taxes. Nothing links the parts; each value
' is stored exactly as assigned.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class ShipmentRateDetail
    Public Property rateType As String
    Public Property rateScale As String
    Public Property rateZone As String
    Public Property pricingCode As String
    Public Property ratedWeightMethod As String
    Public Property currencyExchangeRate As CurrencyExchangeRate
    Public Property dimDivisor As Integer
    Public Property fuelSurchargePercent As Double
    Public Property totalBillingWeight As TotalBillingWeight
    ''' <summary>
    ''' The totals are plain stored values and are never computed from the itemized lists, so they
    ''' can disagree with those lists' sums.
    ''' </summary>
    Public Property totalBaseCharge As Double
    Public Property totalFreightDiscounts As Double
    Public Property totalNetFreight As Double
    Public Property totalSurcharges As Double
    Public Property totalNetFedExCharge As Double
    Public Property totalTaxes As Double
    Public Property totalNetCharge As Double
    Public Property totalRebates As Double
    Public Property totalDutiesAndTaxes As Double
    Public Property totalAncillaryFeesAndTaxes As Double
    Public Property totalDutiesTaxesAndFees As Double
    Public Property totalNetChargeWithDutiesAndTaxes As Double
    ''' <summary>
    ''' Lists and nested objects stay Nothing until assigned, so callers must check for Nothing
    ''' before looping.
    ''' </summary>
    Public Property surcharges As List(Of Surcharge)

    Public Property freightDiscounts As List(Of FreightDiscount)

    Public Property taxes As List(Of Taxis)

    Public Property currency As String
End Class
End Namespace
