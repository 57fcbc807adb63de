' Three strings identifying one tracking number with its type and form.
Namespace MerchantUltimate.Models.Fedex.Shipment
Public Class TrackingId
    Public Property trackingIdType As String
    Public Property formId As String
    Public Property trackingNumber As String
End Class
End Namespace
