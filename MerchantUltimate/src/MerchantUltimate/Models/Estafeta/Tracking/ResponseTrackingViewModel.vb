' Models a shipment tracking history as a tree of mutable classes. ResponseTracking holds an event
' id, a date string, a list of EventInfo entries and a VerticalDottedLine, which leads through
' NewEvent to one HistoryEventRow. That row combines a HistoryEventStatus (an icon name and two
' flags), a HistoryEventDate and a single EventInfo with time, location and description. Each
' property only stores and returns its backing field, so no child object is ever created
' automatically. Each child must be assigned before a nested path such as
' VerticalLine._New.HistoryEventRow is read.
Namespace MerchantUltimate.Models.Estafeta.Tracking
    Public Class ResponseTracking

#Region "Variables"
        Private _VerticalLine As VerticalDottedLine
        Private _EventId As String
        ''' <summary>
        ''' Date is a reserved word in Visual Basic, so the property is named _Date and its backing
        ''' field takes a second leading underscore; the same pattern recurs in HistoryEventRow and
        ''' HistoryEventDate.
        ''' </summary>
        Private __Date As String
        ''' <summary>
        ''' The list is not created here, so EventInfo stays Nothing until assigned, and callers
        ''' share the stored list object.
        ''' </summary>
        Private _EventInfo As List(Of EventInfo)

#End Region

#Region "PropiedadesPublicas"

        Public Property VerticalLine() As VerticalDottedLine
            Get
                Return _VerticalLine
            End Get
            Set
                _VerticalLine = Value
            End Set
        End Property
        Public Property EventId() As String
            Get
                Return _EventId
            End Get
            Set
                _EventId = Value
            End Set
        End Property
        Public Property _Date() As String
            Get
                Return __Date
            End Get
            Set
                __Date = Value
            End Set
        End Property
        Public Property EventInfo() As List(Of EventInfo)
            Get
                Return _EventInfo
            End Get
            Set
                _EventInfo = Value
            End Set
        End Property

#End Region

    End Class
    Public Class VerticalDottedLine

#Region "Variables"
        ''' <summary>
        ''' New is also a reserved word in Visual Basic, so the property is named _New and sits over
        ''' a double-underscore field.
        ''' </summary>
        Private __New As NewEvent
#End Region

#Region "Propiedades"
        Public Property _New() As NewEvent
            Get
                Return __New
            End Get
            Set
                __New = Value
            End Set
        End Property
#End Region

    End Class

    Public Class NewEvent

#Region "Variables"
        Private _HistoryEventRow As HistoryEventRow
#End Region

#Region "Propiedades"
        Public Property HistoryEventRow() As HistoryEventRow
            Get
                Return _HistoryEventRow
            End Get
            Set
                _HistoryEventRow = Value
            End Set
        End Property
#End Region

    End Class

    Public Class HistoryEventRow

#Region "Variables"
        Private _Status As HistoryEventStatus
        Private __Date As HistoryEventDate
        ''' <summary>
        ''' A row holds one EventInfo, unlike ResponseTracking, which keeps a list of them.
        ''' </summary>
        Private _EventInfo As EventInfo
        ''' <summary>
        ''' Boolean fields start False, so CursorPointer is off unless set; CollapseTarget is a free
        ''' string with no format enforced here.
        ''' </summary>
        Private _CursorPointer As Boolean
        Private _CollapseTarget As String
#End Region

#Region "Propiedades"
        Public Property Status() As HistoryEventStatus
            Get
                Return _Status
            End Get
            Set
                _Status = Value
            End Set
        End Property
        Public Property _Date() As HistoryEventDate
            Get
                Return __Date
            End Get
            Set
                __Date = Value
            End Set
        End Property
        Public Property EventInfo() As EventInfo
            Get
                Return _EventInfo
            End Get
            Set
                _EventInfo = Value
            End Set
        End Property
        Public Property CursorPointer() As Boolean
            Get
                Return _CursorPointer
            End Get
            Set
                _CursorPointer = Value
            End Set
        End Property
        Public Property CollapseTarget() As String
            Get
                Return _CollapseTarget
            End Get
            Set
                _CollapseTarget = Value
            End Set
        End Property
#End Region

    End Class

    Public Class HistoryEventStatus

#Region "Variables"
        Private _Icon As String
        ''' <summary>
        ''' Timeline and CurrentStatus are independent flags, and nothing here prevents both, or
        ''' neither, from being True.
        ''' </summary>
        Private _Timeline As Boolean
        Private _CurrentStatus As Boolean
#End Region

#Region "Propiedades"
        Public Property Icon() As String
            Get
                Return _Icon
            End Get
            Set
                _Icon = Value
            End Set
        End Property
        Public Property Timeline() As Boolean
            Get
                Return _Timeline
            End Get
            Set
                _Timeline = Value
            End Set
        End Property
        Public Property CurrentStatus() As Boolean
            Get
                Return _CurrentStatus
            End Get
            Set
                _CurrentStatus = Value
            End Set
        End Property
#End Region

    End Class

    Public Class HistoryEventDate

#Region "Variables"
        ''' <summary>
        ''' The date stays a string, so this class does no parsing or format check, and any text
        ''' assigned is returned unchanged.
        ''' </summary>
        Private __Date As String
#End Region

#Region "Propiedades"
        Public Property _Date() As String
            Get
                Return __Date
            End Get
            Set
                __Date = Value
            End Set
        End Property
#End Region

    End Class

    Public Class EventInfo

#Region "Variables"
        ''' <summary>
        ''' Time, location and description are all plain strings, kept exactly as given.
        ''' </summary>
        Private _Time As String
        Private _Location As String
        Private _Description As String
#End Region

#Region "Propiedades"
        Public Property Time() As String
            Get
                Return _Time
            End Get
            Set
                _Time = Value
            End Set
        End Property
        Public Property Location() As String
            Get
                Return _Location
            End Get
            Set
                _Location = Value
            End Set
        End Property
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set
                _Description = Value
            End Set
        End Property
#End Region

    End Class

End Namespace
