' Enumerated drilldown property choosing whether parents with only one child are hidden ("1") or
' shown ("0"). Incoming AbapValue input is cleaned before storage: input that QDgGlobal.Normalize
' turns into empty, and the code "2", both become "0". Reads return the stored code as is.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Suppress parents with only one child.
''' </summary>
''' <remarks></remarks>
Class QDpHierarchySuppressParentsWithOneChild
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "HierarchySuppressParentsWithOneChild"
#End Region

#Region " constants HierarchySuppressParentsWithOneChild "
    Public Const Nil As String = ""
    Public Const Hide As String = "1"
    Public Const Show As String = "0"
    Private Const ErrorDefault As String = "2"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaHierarchySuppressParentsWithOneChild
        pDisplayText = QDgGlobal.TextPool("355", "Parents with only one child")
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
            'NullCheck
            If QDgGlobal.Normalize(Value) = Nil OrElse Value = ErrorDefault Then
                ' Both the empty case and "2" end as Show; e.g. writing "2" and reading back gives
                ' "0".
                MyBase.AbapValue = Show
            Else
                ' Any other code, e.g. "1", is written through the plain Value property rather
                ' than the base class AbapValue setter.
                MyBase.Value = Value
            End If

        End Set
    End Property
#End Region

#Region " validation "
    Public Overrides Function IsCheckAllowed() As Boolean
        Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
    End Function
#End Region

End Class
