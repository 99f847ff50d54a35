' Lists the members a structure uses, with one entry per member keyed by its Uid and showing its
' text. The Structure property holds the source. Every assignment clears Values.Loaded, so
' LoadValues rebuilds the list from mStructure.Using on the next call. Create reuses or builds the
' "1STRUC" info object.
Option Strict On
Option Explicit On

Friend Class QDmStructure
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1STRUC"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmStructure
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmStructure
		End If
		CreateTypeCheck(iObj, GetType(QDmStructure))
		Return CType(iObj, QDmStructure)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			' Without a structure, the list stays empty but is still marked loaded.
			If mStructure IsNot Nothing Then
				Dim iStruMem As IQDStructureMember = Nothing
				For Each iStruMem In mStructure.Using
					CreateValue(iStruMem.Uid, iStruMem.Text)
				Next
			End If
			Values.Loaded = True
		End If
		Return Values.Loaded
	End Function
	Private mStructure As QDbStructure
	Public Property [Structure]() As QDbStructure
		Get
			Return mStructure
		End Get
		Set(ByVal Value As QDbStructure)
			mStructure = Value
			' The reset happens even when the same structure is assigned again.
			Values.Loaded = False
		End Set
	End Property
End Class
