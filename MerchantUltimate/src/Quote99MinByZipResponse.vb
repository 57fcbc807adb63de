''' <summary>
''' Holds a quote reply: a trace identifier and a list of Message entries. Each Message describes
''' one delivery option, with its type in DeliveryType, a price breakdown in Prices, a delivery
''' estimate in Eta and extra charges in ExtraCosts.
''' </summary>
Public Class Quote99MinByZipResponse
    Public traceId As String
    Public message As List(Of Message)

End Class

Public Class DeliveryType
    Public code As Integer
    Public description As String
End Class

Public Class Eta
    Public addedDays As Integer
    Public dateTime As DateTime
    Public dateTimeUTC As DateTime
End Class

Public Class ExtraCosts
    Public cashOnDelivery As Double
    Public cityToCity As Integer
    Public iva As Double
    Public insuranceCost As Double
End Class

Public Class Message
    Public title As String
    Public deliveryType As DeliveryType
    Public packageSize As String
    ''' <summary>
    ''' The cost and currency are kept as text, while the Prices breakdown holds its amounts as
    ''' Double values.
    ''' </summary>
    Public cost As String
    Public currency As String
    Public cityNotCity As Boolean
    Public category As String
    Public prices As Prices
    Public eta As Eta
    Public coverageStrategy As String
    Public extraCosts As ExtraCosts
End Class

Public Class Prices
    Public flat As Double
    Public cityToCity As Double
    Public cashOnDelivery As Double
    Public insurance As Double
    Public iva As Double
    Public total As Double
    Public ivaWithoutCOD As Double
    Public totalWithoutCOD As Double
End Class
