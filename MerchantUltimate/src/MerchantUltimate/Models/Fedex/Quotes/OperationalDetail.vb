Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' Service details returned with a rate. ineligibleForMoneyBackGuarantee defaults to False when
    ''' unset, so False alone does not prove eligibility.
    ''' </summary>
    Public Class OperationalDetail
        ''' <summary>
        ''' Property Code: ineligibleForMoneyBackGuarantee
        ''' </summary>
        Public Property ineligibleForMoneyBackGuarantee As Boolean

        ''' <summary>
        ''' Property Code: astraDescription
        ''' </summary>
        Public Property astraDescription As String

        ''' <summary>
        ''' Property Code: airportId
        ''' </summary>
        Public Property airportId As String

        ''' <summary>
        ''' Property Code: serviceCode
        ''' </summary>
        Public Property serviceCode As String

    End Class
End Namespace
