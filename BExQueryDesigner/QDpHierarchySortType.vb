' Enumerated hierarchy sort-type property whose only named code is "H". An empty stored value is
' given out as "H", so an unset sort type reads as sorting as selected in the hierarchy. Writes
' pass through unmapped, and checks apply only to drilldown owners.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Sort Type
''' </summary>
''' <remarks></remarks>
Class QDpHierarchySortType
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "HierarchySortType"
#End Region

#Region " constants HierarchySort "
    Public Const Nil As String = ""
    Public Const AsSelectedInHierarchy As String = "H"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaHierarchySortType
        pDisplayText = QDgGlobal.TextPool("343", "Sort by")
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
            ' The mapping is one-sided: reading turns "" into "H", but writing "H" stores "H"
            ' itself. After one read-write round trip, an empty value therefore becomes an
            ' explicit "H".
            If MyBase.AbapValue = Nil Then
                AbapValue = AsSelectedInHierarchy
            Else
                AbapValue = MyBase.AbapValue
            End If
        End Get

        Set(ByVal Value As String)
            MyBase.AbapValue = Value
        End Set
    End Property
#End Region

#Region " validation "
    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
#End Region

End Class
