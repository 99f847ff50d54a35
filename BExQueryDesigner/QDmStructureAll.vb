' Lists the members a structure uses, as for a single structure, but with an "ALL" entry at the
' head that stands for every member. Assigning a structure clears Values.Loaded, so the next
' LoadValues rebuilds the list from mStructure.Using. Create reuses or builds the "1STRUC_ALL"
' info object.
Option Strict On
Option Explicit On

Friend Class QDmStructureAll
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1STRUC_ALL"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
	End Sub

	Public Shared Function Create() As QDmStructureAll
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmStructureAll
		End If
		CreateTypeCheck(iObj, GetType(QDmStructureAll))
		Return CType(iObj, QDmStructureAll)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function LoadValues() As Boolean
		If MyBase.LoadValues = False Then
			If mStructure IsNot Nothing Then
				' "ALL" is added only when a structure is set. With none, the list is empty yet
				' still marked loaded.
				CreateValue("ALL", QDgGlobal.TextPool("470", "All structure members"))		'needs to be first
				Dim iStruMem As IQDStructureMember = Nothing
				For Each iStruMem In mStructure.Using
					' Members follow "ALL" in the order mStructure.Using yields them, each keyed
					' by its Uid.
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
			Values.Loaded = False
		End Set
	End Property
End Class
