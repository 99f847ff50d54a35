' Enumerated property for the calculation direction of local aggregation, with codes "0"
' (default), "1" (rows) and "2" (columns). On AbapValue input the default "0" is stored as empty,
' so the default and an unset direction become one state; reads return the stored value unchanged.
' Checks apply only to structure members, cells and restricted or calculated keyfigures.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Local-Aggregation-Axis
''' </summary>
''' <remarks></remarks>
Class QDpLocalAggregationAxis
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "LocalAggregationAxis"
#End Region

#Region " constants LocalAggregationAxis "
    Public Const Nil As String = ""
    Public Const [Default] As String = "0"
    Public Const Rows As String = "1"
    Public Const Cols As String = "2"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaLocalAggregationAxis
        pDisplayText = QDgGlobal.TextPool("315", "Calculation direction")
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

            ' E.g. an incoming "0" is stored as "", and later reads return "" rather than "0". "1"
            ' and "2" are stored as given.
            If Value = QDpLocalAggregationAxis.Default Then
                Value = QDpLocalAggregationAxis.Nil
            End If
            MyBase.AbapValue = Value

        End Set
    End Property
#End Region

#Region " validations "
    Public Overrides Function IsCheckAllowed() As Boolean
        ' Any owner outside these four kinds returns False.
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

End Class
