' Data shapes for a rate-quote reply. The reply holds a status with code and message lists, plus a
' Data block. Data carries the insurance figures, a list of Rate offers, a list of carrier ids,
' and the package and zip codes the quote covers.
Namespace MerchantUltimate.Models.EnvioClick.Quotes.Response
Public Class ResponseRates


    Public Property status As String


    Public Property status_codes As List(Of Integer)


    Public Property status_messages As List(Of StatusMessage)


    Public Property data As Data


End Class


Public Class Data


    Public Property insurance As Insurance


    Public Property rates As List(Of Rate)


    Public Property idCarriersNoWsResult As List(Of Integer)


    Public Property package As Package


    Public Property originZipCode As String


    Public Property destinationZipCode As String


End Class


Public Class Insurance


    Public Property contentValue As Double


    Public Property amountInsurance As Double


    Public Property insurance As Double


End Class


Public Class Package


    Public Property weight As Double


    Public Property length As Double


    Public Property height As Double


    Public Property width As Double


End Class


Public Class Rate


    ''' <summary>
    ''' This is a Double here but an Integer in RequestNewShipment.idRate, so passing a chosen rate
    ''' on to a shipment needs a conversion. CInt uses banker's rounding, so 12.5 becomes 12.
    ''' </summary>
    Public Property idRate As Double


    Public Property idProduct As Double


    Public Property product As String


    Public Property idCarrier As Double


    Public Property carrier As String


    Public Property total As Double


    Public Property deliveryDays As Double


    Public Property deliveryType As String


    Public Property quotationType As String


    ''' <summary>
    ''' Nullable, so a rate may arrive without a distance; read it through HasValue or
    ''' GetValueOrDefault rather than .Value.
    ''' </summary>
    Public Property distance As Double?


    Public Property cod As Boolean


End Class


Public Class StatusMessage


    Public Property request As String


End Class
End Namespace
