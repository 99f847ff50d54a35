' Provides a sort type list: "S" As selected, "K" Key and "T" Text. Create looks up "1SORT_TYPE"
' in QDgGlobal.InfoObjects, builds the object if none is registered, and type-checks it before the
' cast.
Option Strict On
Option Explicit On

Friend Class QDmSortType
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1SORT_TYPE"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmSortType
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmSortType
		End If
		CreateTypeCheck(iObj, GetType(QDmSortType))
		Return CType(iObj, QDmSortType)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		' The three entries are created once, when the base load returns False. Later calls just
		' return the loaded flag.
		If MyBase.LoadValues = False Then
			'Add values
			CreateValue("S", QDgGlobal.TextPool("419", "As selected"))								'&FULLTRANSLATION!&PDTDS0000
			CreateValue("K", QDgGlobal.TextPool("214", "Key"))
			CreateValue("T", QDgGlobal.TextPool("121", "Text"))									'&FULLTRANSLATION!Text
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
End Class
