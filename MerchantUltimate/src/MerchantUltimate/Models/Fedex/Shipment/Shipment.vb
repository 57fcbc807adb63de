' Describes a shipment request as nested objects. RequestedShipment holds the shipper, recipients,
' package line items, payment and label settings, and each nested class adds one level. Nothing
' here validates or sets defaults beyond the language defaults, so every reference starts as
' Nothing.
Namespace MerchantUltimate.Models.Fedex.Shipment


 Public Class RequestedShipment
  Public Property shipDatestamp As String
  Public Property shipper As Shipper
  Public Property recipients As List(Of Recipient)
  Public Property pickupType As String
  Public Property serviceType As String
  Public Property packagingType As String
  ''' <summary>
  ''' This is set on its own; nothing here derives it from the weights in requestedPackageLineItems.
  ''' </summary>
  Public Property totalWeight As Double
  ''' <summary>
  ''' The account number is reached through
  ''' shippingChargesPayment.payor.responsibleParty.accountNumber, so all three levels must be
  ''' created before it can be set.
  ''' </summary>
  Public Property shippingChargesPayment As ShippingChargesPayment
  Public Property labelSpecification As LabelSpecification
  Public Property preferredCurrency As String
  Public Property requestedPackageLineItems As List(Of RequestedPackageLineItem)
 End Class

 Public Class RequestedPackageLineItem
  Public Property sequenceNumber As String
  Public Property customerReferences As List(Of CustomerReference)
  Public Property weight As Weight
  Public Property dimensions As Dimensions
  Public Property groupPackageCount As Integer
  Public Property itemDescriptionForClearance As String
  Public Property itemDescription As String
 End Class


 Public Class LabelSpecification
  Public Property labelFormatType As String
  Public Property labelOrder As String
  Public Property labelStockType As String
  Public Property imageType As String
 End Class

 Public Class ShippingChargesPayment
  Public Property paymentType As String
  Public Property payor As Payor
 End Class


 Public Class Payor
  Public Property responsibleParty As ResponsibleParty
 End Class

 Public Class ResponsibleParty
  Public Property accountNumber As AccountNumber
 End Class


 Public Class Shipper
  Public Property address As Address
  Public Property contact As Contact
 End Class


 Public Class Recipient
  Public Property address As Address
  Public Property contact As Contact
  ''' <summary>
  ''' Only recipients carry this field; otherwise Recipient has the same address and contact shape
  ''' as Shipper.
  ''' </summary>
  Public Property deliveryInstructions As String

 End Class

 Public Class Weight
  Public Property units As String
  Public Property value As Double
 End Class

 Public Class Dimensions
  Public Property length As Integer
  Public Property width As Double
  Public Property height As Double
  Public Property units As String
 End Class
End Namespace
