' Enumerated property for how a local result is calculated from other results. Its two-digit codes
' "00" to "13" cover summation, extremes, counts, averages, standard deviation, variance, first or
' last value and rounded summation. On AbapValue input the default "00" is stored as empty, so
' default and unset are one state; reads pass the stored value through. It reports priority index
' 9, and checks apply only to structure members, cells and restricted or calculated keyfigures.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Local-Aggregation-OnResult
'''  If set, the Aggregation is used to calculate Value for CSV from CSVs
''' </summary>
''' <remarks></remarks>
Class QDpLocalAggregationOnResult
    Inherits QDpEnumeratorBase
    Implements IQDPropertyPrio

#Region " constants "
    Private Const cPropertyName As String = "LocalAggregationOnResult"
#End Region

#Region " LocalAggregationOnResult constants "
    Public Const Nil As String = ""
    ''' <summary>
    ''' The default arrives as "00" but is stored as empty; see the AbapValue setter.
    ''' </summary>
    Public Const DefaultValue As String = "00"
    Public Const Summation As String = "01"
    Public Const Maximum As String = "02"
    Public Const Minimum As String = "03"
    Public Const CountAll As String = "04"
    Public Const CountAllNonZeros As String = "05"
    Public Const AverageAll As String = "06"
    Public Const AverageAllNonZeros As String = "07"
    Public Const StDev As String = "08"
    Public Const Variance As String = "09"
    Public Const NoResult As String = "10"
    Public Const FirstValue As String = "11"
    Public Const LastValue As String = "12"
    Public Const SummationRounded As String = "13"

#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaLocalAggregationOnResult
        pDisplayText = QDgGlobal.TextPool("313", "Calculate result as...")
    End Sub
#End Region

#Region " new/delete "
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
#End Region

#Region " serialisation "
    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.AbapValue
        End Get

        Set(ByVal Value As String)

            ' E.g. an incoming "00" is stored and read back as "", while "01" or "13" are stored
            ' unchanged.
            If Value = DefaultValue Then
                Value = QDpLocalAggregationOnResult.Nil
            End If
            MyBase.AbapValue = Value

        End Set
    End Property
#End Region

#Region " validations "
    Public Overrides Function IsCheckAllowed() As Boolean
        ' Returns False for any owner outside these four kinds.
        If Not (QDgGlobal.TypeChecks.IsStructureMember(pOwner) _
                    OrElse QDgGlobal.TypeChecks.IsCell(pOwner) _
                    OrElse QDgGlobal.TypeChecks.IsRestrictedKeyfigure(pOwner) _
                    OrElse QDgGlobal.TypeChecks.IsCalculatedKeyfigure(pOwner) _
                    ) Then
            Return False
        End If

        Return True
    End Function
#End Region

#Region " IQDPropertyPrio "
    ''' <summary>
    ''' AggregationOn* must be read before AggregationCumulated and AggregationResultAny
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            ' Index 9 is above the 8 of LocalAggregationCumulated and the 7 of
            ' LocalAggregationOnItems.
            Return 9
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            Dim lResult As QDbElement = Nothing
            ' Owners that are not a QDbElement give Nothing.
            If TypeOf pOwner Is QDbElement Then
                lResult = CType(pOwner, QDbElement)
            End If
            Return lResult
        End Get
    End Property
#End Region

End Class
