''' <summary>
''' Minimal QDmMetaBase subclass. Its constructor and Create both use the cInfoObjectName constant,
''' and Create type-checks and casts the result. When the base load reports False, it adds a single
''' value keyed "Key" with text "Text" and marks the list loaded.
''' </summary>
Friend Class QDmTemplate
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = ""

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmTemplate
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmTemplate
		End If
		CreateTypeCheck(iObj, GetType(QDmTemplate))
		Return CType(iObj, QDmTemplate)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			'Add values
			CreateValue("Key", "Text")
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
