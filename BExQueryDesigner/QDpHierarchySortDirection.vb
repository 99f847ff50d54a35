' Enumerated hierarchy sort-direction property with the codes "A" and "D" and an empty Nil. It
' takes its allowed values from the general sort-direction meta characteristic. It adds no value
' mapping of its own, and checks apply only when the owner is a drilldown.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Hierarchy Sort Direction
''' </summary>
''' <remarks></remarks>
Class QDpHierarchySortDirection
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "HierarchySortDirection"
    Public Const Nil As String = ""
#End Region

#Region " constants HierarchySortDirection "
    Public Const Ascending As String = "A"
    Public Const Descending As String = "D"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaSortDirection
        pDisplayText = QDgGlobal.TextPool("344", "Sort direction")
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

#Region " validation "
    ''' <summary>
    ''' Gives the drilldown test on the owner, so every other owner type yields False.
    ''' </summary>
    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
#End Region

End Class
