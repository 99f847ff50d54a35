' Mutable holder for the display attributes of one data cell: its kind, result type, alert level,
' emphasis, level, drill state, unit, currency and number format. Each property stores and returns
' its backing field directly, except Precision and ScalingFactor, which keep their value as a
' string and parse it on every read.
Option Strict On
Option Explicit On 


Public Class BExDataCell

    Public Property Data As String
        Get
            Return pData
        End Get
        Set(ByVal Value As String)
            pData = Value
        End Set
    End Property

#Region "Data"
    Private pData As String
#End Region

    ''' <summary>
    ''' Values 1 to 9 form three bands of three: Good 1–3, Critical 4–6 and Bad 7–9. An unset field
    ''' holds 0, which matches no member.
    ''' </summary>
    Public Enum BExAlertLevel
        Good_1 = 1
        Good_2 = 2
        Good_3 = 3
        Critical_1 = 4
        Critacal_2 = 5
        Critical_3 = 6
        Bad_1 = 7
        Bad_2 = 8
        Bad_3 = 9
    End Enum

    ''' <summary>
    ''' Like the cell type enum below, members start at 1, so a new field's default of 0 names no
    ''' member.
    ''' </summary>
    Public Enum BExResultType
        Total = 1
        Subtotal = 2
        Rest = 3
        HierarchyRest = 4
        Normal = 5
    End Enum

    Public Enum BExDataCellType
        AttributeCell = 1
        CaptionCell = 2
        CharacteristicCell = 3
        DataCell = 4
        ErrorCell = 5
        FormatCell = 6
        StrucutreCell = 7
    End Enum

    ''' <summary>
    ''' Unlike the other enums this one starts at 0, so an unset field reads as Expanded.
    ''' </summary>
    Public Enum BExDrillState
        Expanded = 0
        Collapsed = 1
        Leaf = 2
        Undefined = 3
    End Enum

    Public Property DataCellType As BExDataCellType
        Get
            Return pDataCellType
        End Get
        Set(ByVal Value As BExDataCellType)
            pDataCellType = Value
        End Set
    End Property

    Public Property ResultType As BExResultType
        Get
            Return pResultType
        End Get
        Set(ByVal Value As BExResultType)
            pResultType = Value
        End Set
    End Property

    Public Property AlertLevel As BExAlertLevel
        Get
            Return pAlertLevel
        End Get
        Set(ByVal Value As BExAlertLevel)
            pAlertLevel = Value
        End Set
    End Property

    Public Property Emphasized As Boolean
        Get
            Return pEmphasized
        End Get
        Set(ByVal Value As Boolean)
            pEmphasized = Value
        End Set
    End Property

    Public Property TLevel As Integer
        Get
            Return pTLevel
        End Get
        Set(ByVal Value As Integer)
            pTLevel = Value
        End Set
    End Property

    Public Property DrillState As BExDrillState
        Get
            Return pDrillState
        End Get
        Set(ByVal Value As BExDrillState)
            pDrillState = Value
        End Set
    End Property

    Public Property MwKz As String
        Get
            Return pMwkz
        End Get
        Set(ByVal Value As String)
            pMwkz = Value
        End Set
    End Property

    ''' <summary>
    ''' The value round-trips through text: setting 2 stores "2", and reading parses it back.
    ''' Reading before any set passes Nothing to Integer.Parse, which throws.
    ''' </summary>
    Public Property Precision As Integer
        Get
            Return Integer.Parse(pNumPrec)
        End Get
        Set(ByVal Value As Integer)
            pNumPrec = Value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Stored the same way as Precision, so reading before setting throws as well; negative values
    ''' survive the round trip.
    ''' </summary>
    Public Property ScalingFactor As Integer
        Get
            Return Integer.Parse(pNumScale)
        End Get
        Set(ByVal Value As Integer)
            pNumScale = Value.ToString
        End Set
    End Property

    Public Property CurrencyName As String
        Get
            Return pCurrency
        End Get
        Set(ByVal Value As String)
            pCurrency = Value
        End Set
    End Property

    Public Property Unit As String
        Get
            Return pUnit
        End Get
        Set(ByVal Value As String)
            pUnit = Value
        End Set
    End Property

    Public Property IconShift As Integer
        Get
            Return pIconShift
        End Get
        Set(ByVal Value As Integer)
            pIconShift = Value
        End Set
    End Property

#Region "Data"
    Private pDataCellType As BExDataCellType
    Private pResultType As BExResultType
    Private pAlertLevel As BExAlertLevel
    Private pEmphasized As Boolean
    Private pTLevel As Integer
    Private pDrillState As BExDrillState
    Private pMwkz As String
    Private pNumPrec As String
    Private pNumScale As String
    Private pCurrency As String
    Private pUnit As String
    Private pIconShift As Integer
#End Region

    ''' <summary>
    ''' Private constructor, so only code inside this class can create an instance.
    ''' </summary>
    Private Sub New()

    End Sub

End Class
