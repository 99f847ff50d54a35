' Defines an enumerated planning property with four codes, "0" to "3", stored under the name
' "HierarchyDisaggregation" unless the caller passes another name. Init ties the allowed values to
' the hierarchy-disaggregation meta characteristic and sets the localized label. Unlike its
' sibling hierarchy properties, it does not override IsCheckAllowed.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Hierarchy Member Planning
''' </summary>
''' <remarks></remarks>
Class QDpHierarchyDisaggregation
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "HierarchyDisaggregation"
#End Region

#Region " constants HierarchyDisaggregation "
    Public Const NoDisaggregation As String = "0"
    Public Const BottomUp As String = "1"
    Public Const TopDownNear As String = "2"
    Public Const TopDownFar As String = "3"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaHierarchyDisaggregation
        pDisplayText = QDgGlobal.TextPool("577", "Planning On Hierarchy Nodes")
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
End Class
