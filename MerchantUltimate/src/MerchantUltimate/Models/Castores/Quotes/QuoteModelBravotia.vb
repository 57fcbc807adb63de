' Plain property classes for a shipping quote: Packages groups Package items under one declared
' value and reference, Settings and Shipment hold label and service options, and Data pairs an
' origin and destination with per-package details and rate details.
Imports System.Collections.Generic
Namespace MerchantUltimate.Models.Castores.Quotes
    Public Class Package
        Public Property id_commodity As String
        Public Property weight_unit As String
        Public Property mpSat As String
        Public Property content As String
        ''' <summary>
        ''' Package.type is a Double but PackageDetail.type is an Integer, so copying one into the
        ''' other needs an explicit conversion.
        ''' </summary>
        Public Property type As Double
        Public Property quantity As Integer
        Public Property weight As Double
        Public Property dimensions As Dimensions
    End Class

    Public Class Packages
        Public Property declared_value As Double
        Public Property reference As String
        ''' <summary>
        ''' There is no initializer, so this list is Nothing until assigned.
        ''' </summary>
        Public Property package As List(Of Package)
    End Class

    Public Class Settings
        Public Property label_format As String
    End Class

    Public Class Shipment
        Public Property service As String
        Public Property saturday As String
        Public Property validateSaturday As String
    End Class

    Public Class Data
        Public Property from As From
        ''' <summary>
        ''' The brackets are needed because To is a Visual Basic keyword.
        ''' </summary>
        Public Property [to] As [To]
        Public Property package_details As List(Of PackageDetail)
        Public Property rate_detail As List(Of RateDetail)
    End Class

    Public Class From
        Public Property postal_code As String
        Public Property country As String
    End Class

    Public Class PackageDetail
        Public Property content As String
        Public Property type As Integer
        Public Property length As Double
        Public Property width As Double
        Public Property height As Double
        Public Property declared_weight As Double
        ''' <summary>
        ''' Both weights are only stored here; nothing in these classes computes or compares them.
        ''' </summary>
        Public Property volumetric_weight As Double
    End Class
End Namespace
