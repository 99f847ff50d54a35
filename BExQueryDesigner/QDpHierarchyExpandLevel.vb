' Enumerated start-level property whose AbapValue differs from its stored form: an empty stored
' level is given out as "00", and an incoming "00" is stored as empty. Checks apply only when the
' owner is a drilldown.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Expand level
''' </summary>
''' <remarks></remarks>
Class QDpHierarchyExpandLevel
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "HierarchyExpandLevel"
    Public Const cNil As String = ""
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaHierarchyExpandLevel
        pDisplayText = QDgGlobal.TextPool("352", "Start level")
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

#Region " ABAP "
    Public Overloads Overrides Property AbapValue() As String
        Get
            AbapValue = MyBase.AbapValue
            ' Empty means no level was stored, but callers outside always see the two-digit "00".
            If AbapValue = cNil Then
                AbapValue = "00"
            End If
        End Get

        Set(ByVal Value As String)
            ' Storing "00" as empty keeps level 00 and an unset level as one state. Any other
            ' code, e.g. "02", passes through unchanged.
            If Value = "00" Then
                MyBase.AbapValue = cNil
            Else
                MyBase.AbapValue = Value
            End If
        End Set
    End Property

#End Region

#Region " validations "
    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
#End Region

End Class
