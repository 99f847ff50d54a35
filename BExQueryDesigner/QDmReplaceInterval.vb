' Provides a fixed interval list with keys "1" From Value, "2" To Value and "4" Difference; there
' is no key "3". Create returns the object already registered under "1REPLACE_INTERVAL", or a new
' one, after the type check and cast.
Option Strict On
Option Explicit On

Friend Class QDmReplaceInterval
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1REPLACE_INTERVAL"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmReplaceInterval
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmReplaceInterval
		End If
		CreateTypeCheck(iObj, GetType(QDmReplaceInterval))
		Return CType(iObj, QDmReplaceInterval)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' Entries are added only when the base load reports False; otherwise the existing list is
		' kept as it is.
		If MyBase.LoadValues = False Then
			CreateValue("1", QDgGlobal.TextPool("ZYG", "From Value"))
			CreateValue("2", QDgGlobal.TextPool("ZYF", "To Value"))
			CreateValue("4", QDgGlobal.TextPool("ZYE", "Difference"))
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
