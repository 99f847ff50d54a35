' A string property that names the characteristic a variable refers to, restricted to values
' computed from the owning variable. ValuesAllowed and the initial value both branch on the
' variable's type and processing type, and draw their entries from the characteristic metadata.
' Writing a new name also looks it up in the global info-object table. When a characteristic is
' found there, it is assigned to the owning variable, so the property and the variable's
' Characteristic stay in step.
Option Explicit On 
Option Strict On

Friend Class QDpCharacteristicReference
	Inherits QDpString
	
	Const cPropertyName As String = "CharacteristicReference"
	
	Public Const Nil As String = ""
	
	''' <summary>
	''' This class only stores and returns this reference.
	''' </summary>
	Private mCharacteristicNotInInfoProvider As QDbCharacteristic = Nothing
	
	''' <summary>
	''' True only until Init runs at the end of either constructor, so it can read True only during
	''' base construction.
	''' </summary>
	Private mIsInitial As Boolean = True
	
	Public ReadOnly Property IsInitial() As Boolean
		Get
			Return Me.mIsInitial
		End Get
	End Property
	
	Private Sub Init ()
		Me.pValuesAllowedRestricted = True 		
		Me.mIsInitial = False
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)
		Init
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)
		Init
	End Sub
	
	''' <summary>
	''' The default comes from the owning variable. Types "1", "2", "5" and unlisted types use the
	''' variable's characteristic name. Types "4" and "3" with processing type "1" use the first
	''' metadata characteristic; type "3" with any other uses the characteristic name. Owners that
	''' are not variables get an empty string.
	''' </summary>
	Protected Overrides Function ValueInitial() As String
		' An empty string is the result for an owner that is not a variable and for any branch
		' that finds no characteristic.
		Dim rValue As String = ""
		Dim lVariable As QDbVariable = Nothing
		Dim lMetaItems As QDcValue = Nothing
		
		If TypeOf pOwner Is QDbVariable Then
			lVariable = DirectCast(pOwner,QDbVariable)
			If Not lVariable Is Nothing Then
				Dim lMeta As QDmCharacteristic = QDmMetaBase.MetaCharacteristic
				' Fetched for every variable type, although only types "3" and "4" with processing
				' type "1" read its first item.
				lMetaItems = lMeta.ValuesNonTechnical(QDeInfoObjectFilter.All)
				If lVariable.VariableType.Value = "1" Then		'Characteristic Value
					If Not lVariable.Characteristic Is Nothing Then
						rValue = lVariable.Characteristic.Name.Value
					End If
				ElseIf lVariable.VariableType.Value = "5" Then
					If Not lVariable.Characteristic Is Nothing Then
						rValue = lVariable.Characteristic.Name.Value
					End If
				ElseIf lVariable.VariableType.Value = "2" Then
					If Not lVariable.Characteristic Is Nothing Then
						rValue = lVariable.Characteristic.Name.Value
					End If
				ElseIf lVariable.VariableType.Value = "4" Then
					If lVariable.ProcessingType.Value = "1" Then
						If Not lMetaItems Is Nothing AndAlso lMetaItems.Count > 0 Then
							rValue = lMetaItems.Item(0).Name
						End If
					End If
				ElseIf lVariable.VariableType.Value = "3" Then
					If lVariable.ProcessingType.Value = "1" Then
						If Not lMetaItems Is Nothing Then
							If lMetaItems.Count > 0 Then rValue = lMetaItems.Item(0).Name
						End If
					Else
						If Not lVariable.Characteristic Is Nothing Then
							rValue = lVariable.Characteristic.Name.Value
						End If
					End If
				Else
					If Not lVariable.Characteristic Is Nothing Then rValue = lVariable.Characteristic.Name.Value
				End If
			End If
		End If

		' The fetched list is emptied before returning; only its first name has been read.
		If Not lMetaItems Is Nothing Then lMetaItems.Clear()
		Return rValue
	End Function
	
	''' <summary>
	''' Builds a new list on each call. Types "1", "2" and "5" offer the characteristic (the
	''' original one for new variables) and its base characteristic, each only if the metadata holds
	''' it. Types "3" and "4" offer every non-technical characteristic when the processing type is
	''' "1", and otherwise the current characteristic and its base.
	''' </summary>
	Public Overrides Function ValuesAllowed() As QDcValue
		Dim lCharacteristic As QDbCharacteristic
		Dim lMetaCharacteristic As QDmCharacteristic
		Dim rValuesAllowed As QDcValue
		Dim lVariable As QDbVariable
				
		lMetaCharacteristic = QDmMetaBase.MetaCharacteristic
		rValuesAllowed = New QDcValue (lMetaCharacteristic, QDgGlobal.DisplayClassAndMethod)
		lVariable = Nothing
		lCharacteristic = Nothing
		' Loads the metadata values so the Contains and item lookups below can find names.
		lMetaCharacteristic.GetValues (False)
		
		If TypeOf pOwner Is QDbVariable Then
			lVariable = DirectCast(pOwner,QDbVariable)
			Select Case lVariable.VariableType.Value
				
				Case "1"		'Characteristic Value
					' A new variable offers the characteristic it was created with rather than any
					' later one.
					If lVariable.IsNew Then
						lCharacteristic = lVariable.OriginalCharacteristic
					Else
						lCharacteristic = lVariable.Characteristic
					End If
					If lMetaCharacteristic.Values.Contains (lCharacteristic.Name.Value) Then
						rValuesAllowed.Add (lMetaCharacteristic.Values(lCharacteristic.Name.Value))
					End If
					' A derived characteristic also offers its base characteristic, so either one
					' can be chosen.
					If Not lCharacteristic.IsBaseCharacteristic Then
						If lMetaCharacteristic.Values.Contains (lCharacteristic.BaseCharacteristic.Name.Value) Then
							rValuesAllowed.Add (lMetaCharacteristic.Values(lCharacteristic.BaseCharacteristic.Name.Value))
						End If
					End If
				
				Case "4"
					If lVariable.ProcessingType.Value = "1" Then
						rValuesAllowed.AddRange(lMetaCharacteristic.ValuesNonTechnical(QDeInfoObjectFilter.All))
					Else
						' Unlike in types "1", "2" and "5", these lookups are not guarded by
						' Contains.
						rValuesAllowed.Add (lMetaCharacteristic.Values(lVariable.Characteristic.Name.Value))
						If Not lVariable.Characteristic.IsBaseCharacteristic Then
							rValuesAllowed.Add (lMetaCharacteristic.Values(lVariable.Characteristic.BaseCharacteristic.Name.Value))
						End If
					End If
					
				Case "3"
					If lVariable.ProcessingType.Value = "1" Then
						rValuesAllowed.AddRange (lMetaCharacteristic.ValuesNonTechnical(QDeInfoObjectFilter.All))
					Else
						rValuesAllowed.Add (lMetaCharacteristic.Values(lVariable.Characteristic.Name.Value))
						If Not lVariable.Characteristic.IsBaseCharacteristic then
							rValuesAllowed.Add (lMetaCharacteristic.Values(lVariable.Characteristic.BaseCharacteristic.Name.Value))
						End If
					End If

				Case "5"
					If lVariable.IsNew Then
						lCharacteristic = lVariable.OriginalCharacteristic
					Else
						lCharacteristic = lVariable.Characteristic
					End If
					If lMetaCharacteristic.Values.Contains (lCharacteristic.Name.Value) Then
						rValuesAllowed.Add (lMetaCharacteristic.Values(lCharacteristic.Name.Value))
					End If
					If Not lCharacteristic.IsBaseCharacteristic Then
						If lMetaCharacteristic.Values.Contains (lCharacteristic.BaseCharacteristic.Name.Value) Then
							rValuesAllowed.Add (lMetaCharacteristic.Values(lCharacteristic.BaseCharacteristic.Name.Value))
						End If
					End If
					
				Case "2"
					If lVariable.IsNew Then
						lCharacteristic = lVariable.OriginalCharacteristic
					Else
						lCharacteristic = lVariable.Characteristic
					End If
					If lMetaCharacteristic.Values.Contains (lCharacteristic.Name.Value) Then
						rValuesAllowed.Add (lMetaCharacteristic.Values(lCharacteristic.Name.Value))
					End If
					If Not lCharacteristic.IsBaseCharacteristic Then
						If lMetaCharacteristic.Values.Contains (lCharacteristic.BaseCharacteristic.Name.Value) Then
							rValuesAllowed.Add (lMetaCharacteristic.Values(lCharacteristic.BaseCharacteristic.Name.Value))
						End If
					End If

			End Select
			' The variable's current characteristic is always offered unless it is a formula or a
			' text: if the branch above did not add it, a metadata value is created from its name
			' and plain resolved text and then added. Example: a new type "1" variable created on
			' A (base B) and now set to C gives A, B, then C.
			If Not rValuesAllowed.Contains (lVariable.Characteristic.Name.Value) AndAlso _
			   Not TypeOf lVariable.Characteristic Is QDmFormula AndAlso _
			   Not TypeOf lVariable.Characteristic Is QDmText Then
				lMetaCharacteristic.CreateValue (lVariable.Characteristic.Name.Value, lVariable.Characteristic.Text.ValueResolvedPlain)
				rValuesAllowed.Add (lMetaCharacteristic.Values(lVariable.Characteristic.Name.Value))
			End If
		End If
		
		Return rValuesAllowed
	End Function	
	
	Public Property CharacteristicNotInInfoProvider() As QDbCharacteristic
		Get
			Return Me.mCharacteristicNotInInfoProvider
		End Get 
		Set (ByVal value As QDbCharacteristic) 
			Me.mCharacteristicNotInInfoProvider = value
		End Set 
	End Property 
	
	Protected Overrides Property pValue() As Object
		Get
			Return MyBase.pValue
		End Get
		Set (iValue As Object)
			Dim lVariable As QDbVariable
			Dim lCharacteristic As QDbCharacteristic
			
			' Is compares references, so an equal but separate string still goes through the
			' lookup; Nothing is stored without touching the variable.
			If Not iValue Is MyBase.pValue AndAlso Not iValue Is Nothing Then
				lVariable = Nothing
				lCharacteristic = Nothing
				If TypeOf pOwner Is QDbVariable Then
					lVariable = DirectCast(pOwner,QDbVariable)
					' A name with no registered info object leaves the variable's characteristic
					' unchanged, but the text is still stored below.
					lCharacteristic = CType (QDgGlobal.InfoObjects(iValue.ToString), QDbCharacteristic)
					If Not lCharacteristic Is Nothing Then
						lVariable.Characteristic = lCharacteristic
					End If
				End If
			End If
			MyBase.pValue = iValue
		End Set
	End Property
End Class
