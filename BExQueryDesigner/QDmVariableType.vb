' Provides a list of variable types keyed "1" to "5": characteristic value, hierarchy node, text,
' formula and hierarchy. Create reuses the object registered as "1VARIABLE_TYPE", or builds one,
' then type-checks and casts it.
Option Strict On
Option Explicit On

Friend Class QDmVariableType
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1VARIABLE_TYPE"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmVariableType
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmVariableType
		End If
		CreateTypeCheck(iObj, GetType(QDmVariableType))
		Return CType(iObj, QDmVariableType)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' All five entries are added in one pass when the base load reports False. Otherwise, the
		' existing list is returned as loaded.
		If MyBase.LoadValues = False Then
			CreateValue("1", QDgGlobal.TextPool("ZYU", "Characteristic Value"))
			CreateValue("2", QDgGlobal.TextPool("ZYT", "Hierarchy Node"))
			CreateValue("3", QDgGlobal.TextPool("121", "Text"))
			CreateValue("4", QDgGlobal.TextPool("168", "Formula"))
			CreateValue("5", QDgGlobal.TextPool("348", "Hierarchy"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
