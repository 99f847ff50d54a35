' Builds the list of things a drilldown can be sorted by. The "AS_IN_QUERY" entry comes first,
' then the drilldown's characteristic itself, then each of its attributes. Create reuses or builds
' the "1SORT_OBJECT" info object. Assigning a different Drilldown clears Values.Loaded, so the
' next LoadValues builds the list for it.
Option Strict On
Option Explicit On

Friend Class QDmSortObject
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1SORT_OBJECT"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmSortObject
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmSortObject
		End If
		CreateTypeCheck(iObj, GetType(QDmSortObject))
		Return CType(iObj, QDmSortObject)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			'Add values
			CreateValue("AS_IN_QUERY", QDgGlobal.TextPool("420", "As in Query"))								'&FULLTRANSLATION!&PDTDS0000
			' With no drilldown, or a drilldown without a characteristic, only the "AS_IN_QUERY"
			' entry is created.
			If Drilldown IsNot Nothing AndAlso Drilldown.Characteristic IsNot Nothing Then
				CreateValue(Drilldown.Characteristic.Name.Value, Drilldown.Characteristic.Text.ValueResolvedPlain)
				' GetAttributes is called on every build, so the attribute collection is filled
				' before the loop reads it.
				Drilldown.Characteristic.GetAttributes(False)
				Dim iAttrMeta As QDbAttributeMeta = Nothing
				For Each iAttrMeta In Drilldown.Characteristic.Attributes
					CreateValue(iAttrMeta.Name, iAttrMeta.Text.ValueResolvedPlain)
				Next
			End If
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
	Private mDrilldown As QDbDrilldown
	Public Property Drilldown() As QDbDrilldown
		Get
			Return mDrilldown
		End Get
		Set(ByVal Value As QDbDrilldown)
			' Assigning the same drilldown again keeps the loaded list; only a different reference
			' forces a rebuild.
			If mDrilldown IsNot Value Then
				mDrilldown = Value
				Values.Loaded = False
			End If
		End Set
	End Property
End Class
