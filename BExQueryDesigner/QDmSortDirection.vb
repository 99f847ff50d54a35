' Provides a two-entry sort direction list keyed "A" Ascending and "D" Descending. Create returns
' the object already held under "1SORT_DIRECTION", or a new one, after the type check and cast.
Option Strict On
Option Explicit On

Friend Class QDmSortDirection
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1SORT_DIRECTION"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmSortDirection
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmSortDirection
		End If
		CreateTypeCheck(iObj, GetType(QDmSortDirection))
		Return CType(iObj, QDmSortDirection)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' Entries are added only when the base load reports False; otherwise the existing list is
		' returned.
		If MyBase.LoadValues = False Then
			CreateValue("A", QDgGlobal.TextPool("410", "Ascending"))
			CreateValue("D", QDgGlobal.TextPool("411", "Descending"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
