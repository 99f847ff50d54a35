' Provides a two-entry list for the vertical position of result rows: "0" Top and "1" Bottom.
' Create returns the object registered as "1RESULT_ROWS", or a new instance, after the type check
' and cast.
Option Strict On
Option Explicit On

Friend Class QDmResultRows
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1RESULT_ROWS"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmResultRows
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmResultRows
		End If
		CreateTypeCheck(iObj, GetType(QDmResultRows))
		Return CType(iObj, QDmResultRows)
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
			CreateValue("0", QDgGlobal.TextPool("250", "Top"))										'&FULLTRANSLATION!Top
			CreateValue("1", QDgGlobal.TextPool("251", "Bottom"))										'&FULLTRANSLATION!Bottom
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
