' Carries the single waybill string for a tracking request, and the property just stores and
' returns it with no checks.
Namespace MerchantUltimate.Models.Estafeta.Tracking
    Public Class RequestTracking

#Region "Variables"
        Private _waybill As String
#End Region

#Region "PropiedadesPublicas"
        Public Property waybill() As String
            Get
                Return _waybill
            End Get
            Set
                _waybill = Value
            End Set
        End Property

#End Region

    End Class
End Namespace
