' Info object "1VARIABLE" that carries variables instead of values. Its constructor turns off load
' on demand, forbids selection and navigation, and flags that variables exist. GetVariables fills
' pVariables from QDbVariable.Load, keeping only input-ready variables whose parameter selection
' is "P" or "I". It then lets the base characteristic load its own variables and finally calls
' VariablesUpdate.
Option Strict On
Option Explicit On

Friend Class QDmVariable
	Inherits QDmMetaBase
	Private Const cInfoObjectName As String = "1VARIABLE"

	Protected Sub New()
		MyBase.New(cInfoObjectName)
		pLoadOnDemand = False
		SelectionMode = QDeSelectionMode.NotAllowed
		NavigationMode = QDeNavigationMode.NotAllowed
		pVariablesExist = True
	End Sub

	Public Shared Function Create() As QDmVariable
		Dim iObj As QDbInfoObject = QDgGlobal.InfoObjects(cInfoObjectName)
		If iObj Is Nothing Then
			iObj = New QDmVariable
		End If
		CreateTypeCheck(iObj, GetType(QDmVariable))
		Return CType(iObj, QDmVariable)
	End Function
	Protected Overrides ReadOnly Property InfoObjectName() As String
		Get
			Return cInfoObjectName
		End Get
	End Property

	Public Overrides Function GetVariables(ByVal iReload As Boolean) As Boolean
		If pVariablesExist = True Then
			If Variables.Loaded = False OrElse iReload = True Then
				' Updates are suppressed while the collection is cleared and refilled, and turned
				' back on only after it is marked loaded.
				pSuppressVariablesUpdate = True
				pVariables.Clear()

				Dim iDrillColl As QDcVariable = QDbVariable.Load(Me, "1")
				If iDrillColl IsNot Nothing Then
					For Each iObj As QDbElement In iDrillColl
						If TypeOf (iObj) Is QDbVariable Then
							Dim iDrillVar As QDbVariable = CType(iObj, QDbVariable)
							' For example, a loaded variable with VarInput True and
							' ParameterSelection "S" is skipped, while one with "I" is added.
							If iDrillVar.VarInput.Value = True Then
								If iDrillVar.ParameterSelection.Value = "P" OrElse _
								iDrillVar.ParameterSelection.Value = "I" Then
									pVariables.Add(iDrillVar, True)
								End If
							End If
						End If
					Next
					' The loaded collection serves only as a source and is disposed once its
					' matching variables have been added to pVariables.
					iDrillColl.Dispose()
				End If

				Variables.Loaded = True
				pSuppressVariablesUpdate = False
			End If
		End If

		' This runs whether or not the own list was reloaded, passing the same reload flag to the
		' base characteristic.
		If IsBaseCharacteristic = False Then
			BaseCharacteristic.GetVariables(iReload)
		End If

		VariablesUpdate(iReload)

		' The result is always True, even when no variables were loaded.
		Return True
	End Function
End Class
