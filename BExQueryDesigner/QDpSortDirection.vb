' Sort-direction property of a drilldown that depends on the QDpSortObject passed in at
' construction. While that sort object resolves to as-in-query, it offers no direction at all.
Option Explicit On
Option Strict On

''' <summary>Sort direction of a drilldown; none while it is sorted as in the query.</summary>
Friend Class QDpSortDirection
    Inherits QDpEnumeratorBase

    Private Const cPropertyName As String = "SortDirection"

    Public Const Nil As String = ""
    Public Const Ascending As String = "A"
    Public Const Descending As String = "D"

    Private ReadOnly mSortObject As QDpSortObject

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaSortDirection
        pDisplayText = QDgGlobal.TextPool("344", "Sort direction")
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iSortObject As QDpSortObject)
        MyBase.New(iOwner, cPropertyName)
        ' The sort object must not be Nothing, since ValuesAllowed reads it without a check.
        mSortObject = iSortObject
    End Sub

    Public Overrides Function ValuesAllowed() As QDcValue
        Dim lValues As QDcValue = MyBase.ValuesAllowed()
        ' With the sort object at "" or AS_IN_QUERY, the list is emptied and nothing can be
        ' chosen. Any other sort object leaves the list from the base as it is.
        If mSortObject.IsAsInQuery Then lValues.Clear()
        Return lValues
    End Function

    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
End Class
