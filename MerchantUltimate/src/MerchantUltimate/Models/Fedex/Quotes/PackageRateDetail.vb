Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Charge breakdown for one rated package. Every amount is a Double and shares the one currency
    ''' string. No amount here is computed from the others, so netCharge is taken as given, not
    ''' summed from baseCharge, surcharges, discounts and taxes. Numeric members default to 0, which
    ''' cannot be told apart from an explicit zero.
    ''' </summary>
    Public Class PackageRateDetail
        ''' <summary>
        ''' Property Code: rateType
        ''' </summary>
        Public Property rateType As String

        ''' <summary>
        ''' Property Code: ratedWeightMethod
        ''' </summary>
        Public Property ratedWeightMethod As String

        ''' <summary>
        ''' Property Code: baseCharge
        ''' </summary>
        Public Property baseCharge As Double

        ''' <summary>
        ''' Property Code: netFreight
        ''' </summary>
        Public Property netFreight As Double

        ''' <summary>
        ''' Property Code: totalSurcharges
        ''' </summary>
        Public Property totalSurcharges As Double

        ''' <summary>
        ''' Property Code: netFedExCharge
        ''' </summary>
        Public Property netFedExCharge As Double

        ''' <summary>
        ''' Property Code: totalTaxes
        ''' </summary>
        Public Property totalTaxes As Double

        ''' <summary>
        ''' Property Code: netCharge
        ''' </summary>
        Public Property netCharge As Double

        ''' <summary>
        ''' Property Code: totalRebates
        ''' </summary>
        Public Property totalRebates As Double

        ''' <summary>
        ''' Property Code: billingWeight
        ''' </summary>
        Public Property billingWeight As BillingWeight

        ''' <summary>
        ''' Property Code: totalFreightDiscounts
        ''' </summary>
        Public Property totalFreightDiscounts As Double

        ''' <summary>
        ''' Property Code: freightDiscounts
        ''' </summary>
        Public Property freightDiscounts As List(Of Shipment.FreightDiscount)

        ''' <summary>
        ''' Property Code: surcharges
        ''' </summary>
        Public Property surcharges As List(Of Shipment.Surcharge)

        ''' <summary>
        ''' Property Code: currency
        ''' </summary>
        Public Property currency As String

    End Class
End Namespace
