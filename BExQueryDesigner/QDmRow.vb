' Info object "1ROW" with no value list of its own: it only fixes the name and inherits LoadValues
' unchanged. Create reuses the registered object or builds one, then type-checks and casts it.
Option Strict On
Option Explicit On

Friend Class QDmRow
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1ROW"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmRow
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmRow
		End If
		CreateTypeCheck(iObj, GetType(QDmRow))
		Return CType(iObj, QDmRow)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property
End Class
