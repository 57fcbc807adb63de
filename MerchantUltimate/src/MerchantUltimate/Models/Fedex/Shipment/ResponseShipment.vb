' Plain holders for shipment response data. ResponseShipment pairs a transaction id with an
' Output, and Barcodes groups binary and string barcodes, each held as text.
Namespace MerchantUltimate.Models.Fedex.Shipment
 Public Class Barcodes
  Public Property binaryBarcodes As List(Of BinaryBarcode)
  Public Property stringBarcodes As List(Of StringBarcode)
 End Class


 Public Class BinaryBarcode
  Public Property type As String
  Public Property value As String
 End Class


 Public Class Name
  Public Property type As String
  Public Property encoding As String
  Public Property value As String
 End Class

 Public Class ResponseShipment
  Public Property transactionId As String
  Public Property output As Output
 End Class

End Namespace
