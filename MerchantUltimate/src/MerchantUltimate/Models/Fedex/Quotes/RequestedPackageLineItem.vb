Namespace MerchantUltimate.Models.Fedex.Quotes
    ''' <summary>
    ''' One requested package group; weight and dimensions stay Nothing until set, and
    ''' groupPackageCount defaults to 0.
    ''' </summary>
    Public Class RequestedPackageLineItem
        ''' <summary>
        ''' Property Code: groupPackageCount
        ''' </summary>
        Public Property groupPackageCount As Integer
        ''' <summary>
        ''' Property Code: weight
        ''' </summary>
        Public Property weight As Weight

        ''' <summary>
        ''' Property Code: dimensions
        ''' </summary>
        Public Property dimensions As Dimensions

    End Class
End Namespace
