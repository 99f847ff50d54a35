' Enumerated string property giving whether hierarchy child nodes are placed above or below their
' parent, with values taken from the child-position metadata characteristic.
Option Explicit On
Option Strict On

Friend Class QDpHierarchyChildPosition
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "HierarchyChildPosition"

	Public Const Nil As String = ""
	Public Const Above As String = "1"
	Public Const Below As String = "2"

	''' <summary>Initialization of display pool text, characteristic and default values</summary>
	Protected Overrides Sub Init()
		pValuesAllowedRestricted = False
		pCharacteristic = QDmMetaBase.MetaHierarchyChildPosition
		pDisplayText = QDgGlobal.TextPool("354", "Position of child nodes")						' Position of child nodes
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	''' <summary>
	''' Only drilldown owners allow the check; for any other owner the dialog is not offered.
	''' </summary>
	Public Overrides Function IsCheckAllowed() As Boolean
		Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
	End Function

End Class
