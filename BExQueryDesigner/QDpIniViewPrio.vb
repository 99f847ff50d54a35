' Enumerated drilldown property for how variables are refreshed: code "1" refreshes as dynamically
' filtered and "2" as defined in the query. Init ties it to its meta characteristic and localized
' label. Checks apply only when the owner is a drilldown.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Refresh Variables
''' </summary>
''' <remarks></remarks>
Class QDpIniViewPrio
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "IniViewPrio"
#End Region

#Region " constants "
    Public Const RefreshAsFilteredDynamically As String = "1"
    Public Const RefreshAsInQuery As String = "2"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaIniViewPrio
        pDisplayText = QDgGlobal.TextPool("ZUH", "Refresh Variables")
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
    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
#End Region

End Class
