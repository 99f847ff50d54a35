' Boolean hierarchy-active flag that, whenever a different value object is assigned and the owner
' is a QDbElement, asks that element to redisplay.
Option Explicit On
Option Strict On

Friend Class QDpHierarchyActive
	Inherits QDpBoolean
	Private Const cPropertyName As String = "HierarchyActive"

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	Protected Overrides Property pValue() As Object
		Get
			Return MyBase.pValue
		End Get
		Set(ByVal Value As Object)
			' Assigning the same object again stores nothing and triggers no redisplay.
			If Not Value Is MyBase.pValue Then
				MyBase.pValue = Value
				If TypeOf pOwner Is QDbElement Then CType(pOwner, QDbElement).OnRedisplayNecessary(Nothing)
			End If
		End Set
	End Property
   End Class
