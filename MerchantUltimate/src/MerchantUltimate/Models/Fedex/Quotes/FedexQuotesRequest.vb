' Declares the building blocks of a rates request. RequestRates pairs an AccountNumber wrapper
' with a RequestedShipment and a list of carrier code strings. Address, Dimensions and the customs
' chain of CustomsClearanceDetail, DutiesPayment and Payor describe parts of a shipment. All of
' these use auto-implemented properties with no logic.
Namespace MerchantUltimate.Models.Fedex.Quotes

#Region "Request"

#Region "Variables"

    Public Class RequestRates
#Region "VariablesPublicas"
        Public Property accountNumber As AccountNumber
        Public Property requestedShipment As RequestedShipment
        Public Property carrierCodes As List(Of String)
#End Region
    End Class

#End Region

    Public Class AccountNumber
#Region "VariablesPublicas"
        Public Property value As String
#End Region
    End Class

    Public Class Address

#Region "VariablesPublicas"
        Public Property streetLines As List(Of String)
        Public Property city As String
        Public Property stateOrProvinceCode As String
        Public Property postalCode As String
        Public Property countryCode As String
        ''' <summary>
        ''' This defaults to False, so an address counts as non-residential unless it is set.
        ''' </summary>
        Public Property residential As Boolean
#End Region

    End Class

    Public Class CustomsClearanceDetail

#Region "VariablesPublicas"
        Public Property dutiesPayment As DutiesPayment
#End Region

    End Class

    Public Class Dimensions

#Region "VariablesPublicas"
        Public Property length As Double
        Public Property width As Double
        Public Property height As Double
        ''' <summary>
        ''' The unit is a free string stored beside the numbers, and no conversion between units is
        ''' done here.
        ''' </summary>
        Public Property units As String
#End Region

    End Class

    Public Class DutiesPayment

#Region "VariablesPublicas"
        Public Property payor As Payor
        Public Property paymentType As String
#End Region

    End Class

    Public Class Payor

#Region "VariablesPublicas"
        Public Property responsibleParty As ResponsibleParty
#End Region

    End Class

#End Region

End Namespace
