' Provides a list of three ways to show a negative sign, keyed "1" to "3", whose texts show each
' form on a sample number. Create reuses the object registered as "1SIGN_PRESENTATION" in
' QDgGlobal.InfoObjects, or builds one, then type-checks and casts it.
Option Strict On
Option Explicit On

Friend Class QDmSignPresentation
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1SIGN_PRESENTATION"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmSignPresentation
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmSignPresentation
		End If
		CreateTypeCheck(iObj, GetType(QDmSignPresentation))
		Return CType(iObj, QDmSignPresentation)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			' As the sample texts show, key "1" puts the minus before the number, "2" puts it
			' after the number, and "3" encloses the number in brackets.
			CreateValue("1", QDgGlobal.TextPool("259", "Pre -123.45"))								'&FULLTRANSLATION!Pre -1.2345
			CreateValue("2", QDgGlobal.TextPool("260", "Post 123.45-"))								'&FULLTRANSLATION!POST 1.2345-
			CreateValue("3", QDgGlobal.TextPool("261", "Brackets (123.45)"))								'&FULLTRANSLATION!Brackets (1.2345)
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
