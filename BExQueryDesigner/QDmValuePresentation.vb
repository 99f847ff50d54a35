' Provides a five-entry list of how a value is displayed, keyed "1" to "5" with texts from
' QDgGlobal.TextPool. Create reuses the object registered as "1VALUE_PRESENTATION" in
' QDgGlobal.InfoObjects, or builds it, then type-checks and casts it.
Option Strict On
Option Explicit On

Friend Class QDmValuePresentation
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1VALUE_PRESENTATION"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmValuePresentation
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmValuePresentation
		End If
		CreateTypeCheck(iObj, GetType(QDmValuePresentation))
		Return CType(iObj, QDmValuePresentation)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			' Key "1" shows nothing, and "3" and "4" show only the text or only the key. Keys "2"
			' and "5" both show key and text but differ in order: "2" shows the key first, "5"
			' shows the text first.
			CreateValue("1", QDgGlobal.TextPool("211", "Suppress display"))							'&FULLTRANSLATION!Dnt display value
			CreateValue("2", QDgGlobal.TextPool("212", "Key and text"))								'&FULLTRANSLATION!1 Value on Key, 1 Value on Text
			CreateValue("3", QDgGlobal.TextPool("213", "Text"))										'&FULLTRANSLATION!1 Value on Text
			CreateValue("4", QDgGlobal.TextPool("214", "Key"))										'&FULLTRANSLATION!1 Value on Key
			CreateValue("5", QDgGlobal.TextPool("215", "Text and Key"))								'&FULLTRANSLATION!Text + "(Key)"
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
