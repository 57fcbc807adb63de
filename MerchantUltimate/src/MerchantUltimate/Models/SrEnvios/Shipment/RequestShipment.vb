' Describes a shipment request: origin and destination addresses, a list of parcels, and the
' consignment note class and packaging codes.
Namespace MerchantUltimate.Models.SrEnvios.Shipment
Public Class RequestShipment
    Public Property address_from As AddressFrom
    Public Property parcels As List(Of Parcel)
    Public Property address_to As AddressTo
    Public Property consignment_note_class_code As String
    Public Property consignment_note_packaging_code As String

End Class
Public Class Parcel
    ''' <summary>
    ''' Weight and the three dimensions are whole numbers whose units are given as text by mass_unit
    ''' and distance_unit.
    ''' </summary>
    Public Property weight As Integer
    Public Property distance_unit As String
    Public Property mass_unit As String
    Public Property height As Integer
    Public Property width As Integer
    Public Property length As Integer
End Class
End Namespace
