' Holds shipment response data as plain mutable objects: a Package carries a description, a
' content value, a weight and three dimensions as Doubles, plus a list of Item objects, and a
' StatusMessage carries a single request string. Every property simply reads or writes its private
' backing field, so nothing is validated, converted or defaulted. Unset strings and the list stay
' Nothing, and unset numbers stay 0.
Namespace MerchantUltimate.Models.EnvioClick.Shipment.Response

    Public Class Package

#Region "VariablesLocal"
        Private _description As String
        Private _contentValue As Double
        Private _weight As Double
        Private _length As Double
        Private _height As Double
        Private _width As Double
        ''' <summary>
        ''' The class never creates this list, so items is Nothing until a list is assigned; the
        ''' getter hands back that same list object, so adding to it changes this Package.
        ''' </summary>
        Private _items As List(Of Item)
#End Region

#Region "PropiedadesPublicas"
        Public Property description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
            End Set
        End Property
        Public Property contentValue() As Double
            Get
                Return _contentValue
            End Get
            Set(ByVal value As Double)
                _contentValue = value
            End Set
        End Property
        ''' <summary>
        ''' No unit is recorded or enforced for the weight or the dimensions, and the numbers are
        ''' kept exactly as set.
        ''' </summary>
        Public Property weight() As Double
            Get
                Return _weight
            End Get
            Set(ByVal value As Double)
                _weight = value
            End Set
        End Property
        Public Property length() As Double
            Get
                Return _length
            End Get
            Set(ByVal value As Double)
                _length = value
            End Set
        End Property
        Public Property height() As Double
            Get
                Return _height
            End Get
            Set(ByVal value As Double)
                _height = value
            End Set
        End Property
        Public Property width() As Double
            Get
                Return _width
            End Get
            Set(ByVal value As Double)
                _width = value
            End Set
        End Property
        Public Property items() As List(Of Item)
            Get
                Return _items
            End Get
            Set
                _items = Value
            End Set
        End Property
#End Region

    End Class

    Public Class StatusMessage

#Region "VariablesLocal"
        Private _request As String
#End Region

#Region "PropiedadesPublicas"
        Public Property request() As String
            Get
                Return _request
            End Get
            Set(ByVal value As String)
                _request = value
            End Set
        End Property
#End Region

    End Class

End Namespace
