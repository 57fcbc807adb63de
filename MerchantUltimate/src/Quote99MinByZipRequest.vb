''' <summary>
''' Holds a quote request: package weight and dimensions as strings, origin and destination postal
''' code with country, and a flag for including taxes.
''' </summary>
Public Class Quote99MinByZipRequest
    Public weight As String
    Public width As String
    Public depth As String
    Public height As String
    Public origin As Origin
    Public destination As Destination
    Public withTaxes As Boolean
End Class

Public Class Origin
    Public codePostal As String
    Public country As String
End Class

Public Class Destination
    Public codePostal As String
    Public country As String
End Class
