' Identifies a tracking request by a guia and a Referencia with an integer account and two
' strings.
Namespace MerchantUltimate.Models.AMPM.Tracking
Public Class RequestTracking
    Public Property Guia As String
    Public Property Referencia As Referencia
End Class

Public Class Referencia
    Public Property Cuenta As Integer
    Public Property Referencia1 As String
    Public Property Referenicia2 As String
End Class
End Namespace
