''' <summary>
''' Info object "1VALUE" that only fixes its name and leaves value loading to QDmMetaBase. Create
''' reuses the registered object or builds a new one, then applies the type check and cast.
''' </summary>
Friend Class QDmValue
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1VALUE"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmValue
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmValue
		End If
		CreateTypeCheck(iObj, GetType(QDmValue))
		Return CType(iObj, QDmValue)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property
End Class
