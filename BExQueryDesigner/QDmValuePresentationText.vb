' Provides a list of which text length to show: "STANDARD" first, then "0" short, "1" medium and
' "2" long text. Create reuses or builds the "1VALUE_PRESENTATION_TEXT" object and type-checks it
' before the cast.
Option Strict On
Option Explicit On

Friend Class QDmValuePresentationText
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1VALUE_PRESENTATION_TEXT"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmValuePresentationText
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmValuePresentationText
		End If
		CreateTypeCheck(iObj, GetType(QDmValuePresentationText))
		Return CType(iObj, QDmValuePresentationText)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			'Add values
			CreateValue("STANDARD", QDgGlobal.TextPool("441", "Standard"))							'&FULLTRANSLATION!&PDTDS0020
			CreateValue("0", QDgGlobal.TextPool("216", "Short text"))
			CreateValue("1", QDgGlobal.TextPool("217", "Medium text"))
			CreateValue("2", QDgGlobal.TextPool("218", "Long text"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
