' Enumerated drilldown property for postable nodes with the codes "X" (hide) and "Y" (show). Its
' AbapValue mapping makes "show" and empty interchangeable: a stored "Y" is read out as "", and an
' empty incoming value is stored as "Y".
Option Explicit On
Option Strict On

''' <summary>
''' Property: Hierarchy Node List
''' </summary>
''' <remarks></remarks>
Class QDpHierarchySuppressPostableNodes
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "HierarchySuppressPostableNodes"
    Public Const Nil As String = ""
    Public Const Hide As String = "X"
    Public Const Show As String = "Y"
#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaHierarchySuppressPostableNodes
        pDisplayText = QDgGlobal.TextPool("356", "Booked value display")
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
            ' Round trip: writing "" stores "Y", and reading "Y" gives "" again, while "X" passes
            ' unchanged both ways.
            If MyBase.AbapValue = Show Then
                AbapValue = Nil
            Else
                AbapValue = MyBase.AbapValue
            End If

        End Get

        Set(ByVal Value As String)

            'NullCheck
            If QDgGlobal.Normalize(Value) = Nil Then
                MyBase.AbapValue = Show
            Else
                ' Non-empty codes go through the plain Value property, not the base AbapValue
                ' setter.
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
