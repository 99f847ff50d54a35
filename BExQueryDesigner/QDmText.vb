' Info object "1TEXT" with no predefined values: LoadValues only marks the list loaded. The
' constructor turns on load on demand and sets both selection mode and navigation mode to Free.
' Create reuses the registered object or builds one, then type-checks it.
Option Strict On
Option Explicit On

Friend Class QDmText
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1TEXT"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
		pLoadOnDemand = True
		SelectionMode = QDeSelectionMode.Free
		NavigationMode = QDeNavigationMode.Free
	End Sub

	Public Shared Function Create() As QDmText
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmText
		End If
		CreateTypeCheck(iObj, GetType(QDmText))
		Return CType(iObj, QDmText)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' No entries are created here; the list is only flagged as loaded when the base load
		' returns False.
		If MyBase.LoadValues = False Then
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
