' Provides a fixed list of replacement source kinds keyed by single letters: "I" InfoObject, "Q"
' Query and "V" Variable. Create looks up "1REPLACE_OBJECT" in QDgGlobal.InfoObjects and builds
' one when none is found. It runs CreateTypeCheck before CType, so a registered object of another
' type does not pass unnoticed.
Option Strict On
Option Explicit On

Friend Class QDmReplaceObject
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1REPLACE_OBJECT"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmReplaceObject
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmReplaceObject
		End If
		CreateTypeCheck(iObj, GetType(QDmReplaceObject))
		Return CType(iObj, QDmReplaceObject)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' The entries are built once; later calls return the loaded flag without adding them
		' again.
		If MyBase.LoadValues = False Then
			CreateValue("I", QDgGlobal.TextPool("167", "InfoObject"))
			CreateValue("Q", QDgGlobal.TextPool("049", "Query"))
			CreateValue("V", QDgGlobal.TextPool("161", "Variable"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
