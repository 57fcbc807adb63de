' Holds rate data as a list of dictionaries mapping keys to service lists, plus results.
Namespace MerchantUltimate.Models.Sendex.Quotes
Public Class ResponseRates
    Public Property Data As List(Of Dictionary(Of String, List(Of Servicio)))
    Public Property Result As List(Of Result)
End Class
End Namespace
