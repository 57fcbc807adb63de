' Shapes a shipment reply: ResponseShipment pairs a Data list of Datum entries with a Result list
' of numeric codes and descriptions. Each Datum nests a tracking number, parcel and service info,
' cost and label details, and package dimensions with origin and destination.
Namespace MerchantUltimate.Models.Sendex.Shipment.Response
Public Class ResponseShipment
    Public Property Data As List(Of Datum)

    Public Property Result As List(Of Result)

End Class

Public Class Datum
    Public Property trackingNumber As String
    ''' <summary>
    ''' Resolves to the Parcel declared below in this namespace (parcel text plus service code and
    ''' name), not to the dimension-holding Shipment.Parcel.
    ''' </summary>
    Public Property parcel As Parcel
    Public Property shipmentDetails As ShipmentDetails
    Public Property packageDetails As PackageDetails

End Class
Public Class Dimentions

    Public Property piece As Integer

    Public Property weigth As Integer

    Public Property high As Integer

    Public Property length As Integer

    Public Property width As Integer

End Class
Public Class PackageDetails
    Public Property dimentions As Dimentions

    Public Property originCode As String

    Public Property originCity As String

    Public Property originState As String

    Public Property destinationCode As String

    Public Property destinationCity As String

    Public Property destinationState As String

End Class
Public Class Parcel

    Public Property parcel As String

    Public Property service_code As Integer

    Public Property service_name As String
End Class
Public Class Result

    Public Property result As Integer

    Public Property description As String

End Class
Public Class ShipmentDetails

    Public Property total As Double

    Public Property label As String

    ''' <summary>
    ''' The stamp is kept as a raw String, and no date parsing happens here.
    ''' </summary>
    Public Property shipDatestamp As String

End Class
End Namespace
