' Groups the shipment-level breakdown behind a RatedShipmentDetail. The surcharge, discount and
' tax lists reuse types from the Shipment namespace, and the billing and rate-scale weights use
' small unit-plus-value classes.
Namespace MerchantUltimate.Models.Fedex.Quotes
Public Class ShipmentRateDetail
    Public Property rateZone As String
    Public Property dimDivisor As Integer
    Public Property fuelSurchargePercent As Double
    Public Property totalSurcharges As Double
    Public Property totalFreightDiscount As Double
    ''' <summary>
    ''' These lists stay Nothing until assigned, so callers must check before iterating.
    ''' </summary>
    Public Property freightDiscount As List(Of Shipment.FreightDiscount)
    Public Property surCharges As List(Of Shipment.Surcharge)
    Public Property taxes As List(Of Shipment.Taxis)
    Public Property pricingCode As String
    Public Property totalBillingWeight As TotalBillingWeight
    Public Property dimDivisorType As String
    Public Property currency As String
    Public Property rateScale As String
    Public Property totalRateScaleWeight As TotalRateScaleWeight
End Class
End Namespace
