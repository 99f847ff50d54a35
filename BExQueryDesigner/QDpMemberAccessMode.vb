' Enumerated drilldown property for the design-time member read mode. Its single-letter codes are
' master data ("M"), fact table ("Q"), dimension table ("D") and characteristic relations ("P").
' Init ties it to its meta characteristic and label, and checks apply only when the owner is a
' drilldown.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Fact table access
''' </summary>
''' <remarks></remarks>
Class QDpMemberAccessMode
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "MemberAccessMode"
#End Region

#Region " constants MemberAccessMode "
    Public Const MasterData As String = "M"
    Public Const FactTable As String = "Q"
    Public Const DimensionTable As String = "D"
    Public Const CharacteristicRelations As String = "P"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaMemberAccessMode
        pDisplayText = QDgGlobal.TextPool("556", "Design Time - Member access read mode")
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

#Region " validations "
    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function

#End Region

End Class
