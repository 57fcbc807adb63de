' Groups origin, destination, packages, shipment, extra services and settings into one rate
' request.
Namespace MerchantUltimate.Models.Castores.Quotes
Public Class RequestRates
    Public Property origin As From
    ''' <summary>
    ''' The brackets let the keyword To serve as a type name.
    ''' </summary>
    Public Property destination As [To]
    Public Property packages As Packages
    Public Property shipment As Shipment
    Public Property additionalServices As AdditionalServices
    Public Property settings As Settings
End Class
Public Class AdditionalServices
    Public Property hazmat As Boolean
    Public Property pickupAtBranchOffice As String
    Public Property pickupOffice As String
End Class
End Namespace
