' Provides a fixed list of what a replaced value is drawn from: key, external key, name, attribute
' value, hierarchy attribute or query result. Each entry has a numeric string key and a text from
' QDgGlobal.TextPool. Create reuses or builds the "1REPLACE_WITH" info object and type-checks it
' before the cast.
Option Strict On
Option Explicit On

Friend Class QDmReplaceWith
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1REPLACE_WITH"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmReplaceWith
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmReplaceWith
		End If
		CreateTypeCheck(iObj, GetType(QDmReplaceWith))
		Return CType(iObj, QDmReplaceWith)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			CreateValue("1", QDgGlobal.TextPool("214", "Key"))
			CreateValue("2", QDgGlobal.TextPool("ZYK", "External Characteristic Value Key"))
			CreateValue("3", QDgGlobal.TextPool("ZYJ", "Name (Text)"))
			CreateValue("4", QDgGlobal.TextPool("ZYI", "Attribute Value"))
			' Key "6" is created before "5", so insertion order is 1, 2, 3, 4, 6, 5 rather than
			' key order. Keep this sequence if callers depend on list order.
			CreateValue("6", QDgGlobal.TextPool("ZYH", "Hierarchy Attribute"))
			CreateValue("5", QDgGlobal.TextPool("526", "Query Result"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
