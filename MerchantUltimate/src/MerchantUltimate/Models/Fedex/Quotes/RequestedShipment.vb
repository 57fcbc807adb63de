Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Shipment part of a rate quote request. When unset, totalPackageCount and totalWeight default
    ''' to 0 and groupShipment to False. totalWeight is a bare Double with no units, unlike Weight.
    ''' Nothing here derives totalPackageCount or totalWeight from requestedPackageLineItems, so
    ''' whoever builds the request must set them. shipDateStamp is kept as text, not a date.
    ''' </summary>
    Public Class RequestedShipment
        ''' <summary>
        ''' Property Code: shipper
        ''' </summary>
        Public Property shipper As Shipper

        ''' <summary>
        ''' Property Code: recipient
        ''' </summary>
        Public Property recipient As Recipient

        ''' <summary>
        ''' Property Code: serviceType
        ''' </summary>
        Public Property serviceType As String

        ''' <summary>
        ''' Property Code: shipDateStamp
        ''' </summary>
        Public Property shipDateStamp As String

        ''' <summary>
        ''' Property Code: rateRequestType
        ''' </summary>
        Public Property rateRequestType As List(Of String)


        ''' <summary>
        ''' Property Code: pickupType
        ''' </summary>
        Public Property pickupType As String

        ''' <summary>
        ''' Property Code: requestedPackageLineItems
        ''' </summary>
        Public Property requestedPackageLineItems As List(Of RequestedPackageLineItem)


        ''' <summary>
        ''' Property Code: packagingType
        ''' </summary>
        Public Property packagingType As String

        ''' <summary>
        ''' Property Code: totalPackageCount
        ''' </summary>
        Public Property totalPackageCount As Integer

        ''' <summary>
        ''' Property Code: totalWeight
        ''' </summary>
        Public Property totalWeight As Double

        ''' <summary>
        ''' Property Code: customsClearanceDetail
        ''' </summary>
        Public Property customsClearanceDetail As CustomsClearanceDetail

        ''' <summary>
        ''' Property Code: groupShipment
        ''' </summary>
        Public Property groupShipment As Boolean

    End Class
End Namespace
