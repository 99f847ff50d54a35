' Enumerated property for how single values are calculated locally, with codes for ranked lists,
' extremes, counts, averages and more. When built with its two companion boolean flags, setting
' its value also resets them before storing. An empty value clears the results-also flag, and a
' ranked-list code clears the cumulated flag. It reports priority index 7, and checks apply only
' to structure members, cells and restricted or calculated keyfigures.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Local-Aggregation-OnItems
''' </summary>
''' <remarks></remarks>
Class QDpLocalAggregationOnItems
    Inherits QDpEnumeratorBase
    Implements IQDPropertyPrio

#Region " constants "
    Private Const cPropertyName As String = "LocalAggregationOnItems"
#End Region

#Region " constants LocalAggregationOnItems "
    Public Const [Default] As String = ""
    Public Const Characteristic As String = "C"
    Public Const Result As String = "G"
    Public Const Report As String = "R"
    Public Const RankedList As String = "S"
    Public Const RankedListOlympic As String = "O"
    Public Const Maximum As String = "2"
    Public Const Minimum As String = "3"
    Public Const CountAllValues As String = "4"
    Public Const CountAllValuesNonZero As String = "5"
    Public Const AverageAllValues As String = "6"
    Public Const AverageAllValuesNonZeros As String = "7"
    Public Const SuppressResult As String = "0"

#End Region

#Region " Settings "
    ''' <summary>
    ''' These are references to flag objects passed in by the caller, so the pValue setter changes
    ''' the caller's own flags. Only the three-argument constructor assigns them.
    ''' </summary>
    Public mCalculateCumulated As QDpBoolean
    Public mCalculateResultsAlso As QDpBoolean
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaLocalAggregationOnItems
        pDisplayText = QDgGlobal.TextPool("314", "Calculate values as...")
    End Sub
#End Region

#Region " new/delete "
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iCalculateCumulated As QDpBoolean, ByVal iCalculateResutlsAlso As QDpBoolean)
        MyBase.New(iOwner, cPropertyName)
        mCalculateCumulated = iCalculateCumulated
        mCalculateResultsAlso = iCalculateResutlsAlso
        ' Init runs after both flags are assigned, and the property name is fixed to the default.
        Init()
    End Sub
#End Region

#Region " serialisation "
    Protected Overrides Property pValue() As Object
        Get
            Return MyBase.pValue
        End Get

        Set(ByVal Value As Object)
            'LocalAggregationCumulated and LocalAggregationResult must not been set (abap-dump)
            If Value.ToString = "" Then
                mCalculateResultsAlso.Value = False
            ElseIf Value.ToString = RankedList OrElse Value.ToString = RankedListOlympic Then
                ' Codes "S" and "O" (ranked list, plain and olympic) switch cumulation off; every
                ' other non-empty code leaves both flags as they are.
                mCalculateCumulated.Value = False
            End If

            ' The flags are changed before the value itself is stored, and the store happens for
            ' every code.
            MyBase.pValue = Value

        End Set
    End Property
#End Region

#Region " validations "
    Public Overrides Function IsCheckAllowed() As Boolean
        ' Any other owner kind returns False.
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
            ' Lower than the 8 of LocalAggregationCumulated, matching the read order stated above.
            Return 7
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            Dim lResult As QDbElement = Nothing
            If TypeOf pOwner Is QDbElement Then
                lResult = CType(pOwner, QDbElement)
            End If
            Return lResult
        End Get
    End Property
#End Region

End Class
