''' <summary>
''' Info object "0UNIT" that adds no values of its own. The constructor marks it as loading on
''' demand, not limited to local values, and not technical. Create reuses the registered object or
''' builds one, then type-checks and casts it.
''' </summary>
Friend Class QDmUnit
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "0UNIT"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
		pValuesLocalOnly = False
		pLoadOnDemand = True
		pIsTechnical = False
	End Sub

	Public Shared Function Create() As QDmUnit
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmUnit
		End If
		CreateTypeCheck(iObj, GetType(QDmUnit))
		Return CType(iObj, QDmUnit)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

End Class
