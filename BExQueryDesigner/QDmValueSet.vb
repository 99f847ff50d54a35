' Info object "0BUCKET" with no value list of its own; it relies on QDmMetaBase for loading.
' Create reuses the registered object, or constructs one, before the type check and cast.
Option Strict On
Option Explicit On

Friend Class QDmValueSet
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "0BUCKET"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmValueSet
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmValueSet
		End If
		CreateTypeCheck(iObj, GetType(QDmValueSet))
		Return CType(iObj, QDmValueSet)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

End Class
