' Enumerated drilldown property for the result-set access mode. Its codes are only booked values
' ("0"), derivation from characteristic relations ("1") and derivation from master data ("2").
' Init ties it to its meta characteristic and label, and checks apply only when the owner is a
' drilldown.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Empty member column/line applies to
''' </summary>
''' <remarks></remarks>
Class QDpIsEmpty
    Inherits QDpEnumeratorBase

#Region " constants "
    Private Const cPropertyName As String = "IsEmpty"
#End Region

#Region " constants IsEmpty "
    Public Const OnlyBookedValues As String = "0"
    Public Const DeriveFromCharacteristicRelations As String = "1"
    Public Const DeriveFromMasterData As String = "2"

#End Region

#Region " initialisation "
    Protected Overrides Sub Init()
        pValuesAllowedRestricted = False
        pCharacteristic = QDmMetaBase.MetaIsEmpty
        pDisplayText = QDgGlobal.TextPool("551", "Result set access mode")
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
