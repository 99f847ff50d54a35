' Provides a two-entry list for the horizontal position of result columns: "0" Left and "1" Right.
' Create returns the object registered as "1RESULT_COLS", or a new instance, after the type check
' and cast.
Option Strict On
Option Explicit On

Friend Class QDmResultCols
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1RESULT_COLS"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmResultCols
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmResultCols
		End If
		CreateTypeCheck(iObj, GetType(QDmResultCols))
		Return CType(iObj, QDmResultCols)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' The list is built only when the base load returns False. Either way, the method returns
		' the loaded flag.
		If MyBase.LoadValues = False Then
			CreateValue("0", QDgGlobal.TextPool("252", "Left"))										'&FULLTRANSLATION!Left
			CreateValue("1", QDgGlobal.TextPool("253", "Right"))										'&FULLTRANSLATION!Right
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
