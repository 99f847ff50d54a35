Option Explicit On
Option Strict On

''' <summary>
''' What a drilldown is sorted by: as in the query, its characteristic or one of its attributes.
''' </summary>
Friend Class QDpSortObject
    Inherits QDpEnumeratorBase

    Private Const cPropertyName As String = "SortObject"

    Public Const Nil As String = ""
    Public Const AsInQuery As String = "AS_IN_QUERY"

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaSortObject
        pDisplayText = QDgGlobal.TextPool("342", "Sort object")
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    ''' <summary>The values are those of the owning drilldown.</summary>
    Public Overrides Function ValuesAllowed() As QDcValue
        QDmMetaBase.MetaSortObject.Drilldown = TryCast(pOwner, QDbDrilldown)
        Return MyBase.ValuesAllowed()
    End Function

    ''' <summary>Sorted as in the query: nothing else is sorted by.</summary>
    Public ReadOnly Property IsAsInQuery() As Boolean
        Get
            Return ValueResolved() = Nil OrElse ValueResolved() = AsInQuery
        End Get
    End Property

    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
End Class
