' Sort-type property of a drilldown, bound to the same QDpSortObject as the sort direction. While
' that object resolves to as-in-query, it offers no sort type.
Option Explicit On
Option Strict On

''' <summary>Sort type of a drilldown (as selected, key, text); none while it is sorted as in the query.</summary>
Friend Class QDpSortType
    Inherits QDpEnumeratorBase

    Private Const cPropertyName As String = "SortType"

    Public Const Nil As String = ""
    Public Const AsSelected As String = "S"
    Public Const Key As String = "K"
    Public Const Text As String = "T"

    Private ReadOnly mSortObject As QDpSortObject

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaSortType
        pDisplayText = QDgGlobal.TextPool("343", "Sort by")
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iSortObject As QDpSortObject)
        MyBase.New(iOwner, cPropertyName)
        ' The sort object is required, because ValuesAllowed reads IsAsInQuery from it unguarded.
        mSortObject = iSortObject
    End Sub

    Public Overrides Function ValuesAllowed() As QDcValue
        Dim lValues As QDcValue = MyBase.ValuesAllowed()
        ' Emptying the base list happens on each call while IsAsInQuery is True, for example when
        ' the sort object is "". Otherwise the base list is returned unchanged.
        If mSortObject.IsAsInQuery Then lValues.Clear()
        Return lValues
    End Function

    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
End Class
