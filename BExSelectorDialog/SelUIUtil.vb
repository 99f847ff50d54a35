' Turns selector API values into the dialog's SelUISelectionItem objects and builds the filter
' conditions and variable lists the dialog asks for. The ToSelectionItem overloads take a full
' selected value, a personal value or a date. The GetLow* and GetHier* helpers decide the
' selection type, and GetOffsetText adds variable shifts to the key and text. GetFilterConditions
' maps a tool, view and multiplicities onto an array of personal-value filter conditions, and
' FilterVariables keeps variables by type, parameter selection and date or version kind. One
' shared metadata source is built on first use by DefaultValueSource, and InitAll drops it
' together with the data cache.
Imports dramevel.bi.et.selector.api

'''<exclude/>
Public Class SelUIUtil

	''' <summary>
	''' Sorts a value whose low part is a fixed value. A fixed hierarchy name leads to a leaf or
	''' parent node, and a hierarchy variable gives VariableNode. Without a hierarchy, a defined
	''' operator gives a fixed or variable range depending on HighFlag, and UnDef gives FixValue.
	''' Paths with no Return, such as another LowFlag or a HighFlag that is neither value nor
	''' variable, give the enum's zero value.
	''' </summary>
	Private Shared Function GetLowValueSelType( _
			ByVal iSelValue As ISelFullSelectedValue) As SelUISelectionType
		If iSelValue.LowFlag = SELTLowHighFlag.ValueFlag Then
			If iSelValue.HierNameFlag = SELTLowHighFlag.ValueFlag Then
				' Calls the ISelFullSelectedValue overload, which checks HierNameFlag again and
				' then looks at NodeIObjName and the high part.
				Return GetHierPersType(iSelValue)
			ElseIf iSelValue.HierNameFlag = SELTLowHighFlag.VariableFlag Then
				Return SelUISelectionType.VariableNode
			Else
				' The raw operator is converted before the compare, so any operator other than
				' UnDef, such as Between, makes the low and high pair a range.
				If ((SELConvert.ToOperatorType(iSelValue.ValueOperator) <> SELTOperatorType.UnDef)) Then
					If iSelValue.HighFlag = SELTLowHighFlag.ValueFlag Then
						Return SelUISelectionType.FixValueRange
					ElseIf iSelValue.HighFlag = SELTLowHighFlag.VariableFlag Then
						Return SelUISelectionType.VariableRange
					End If
				Else
					Return SelUISelectionType.FixValue
				End If
			End If
		End If
	End Function

	''' <summary>
	''' Sorts a value whose low part is a variable. A defined operator gives VariableRange whatever
	''' HighFlag says. Otherwise a fixed or variable hierarchy name makes it a VariableNode, and no
	''' hierarchy makes it a plain VariableValue.
	''' </summary>
	Private Shared Function GetLowVariableSelType( _
					 ByVal iSelValue As ISelFullSelectedValue) As SelUISelectionType
		If iSelValue.LowFlag = SELTLowHighFlag.VariableFlag Then
			If SELConvert.ToOperatorType(iSelValue.ValueOperator) <> SELTOperatorType.UnDef Then
				Return SelUISelectionType.VariableRange
			Else
				If ((iSelValue.HierNameFlag = SELTLowHighFlag.ValueFlag) OrElse _
						(iSelValue.HierNameFlag = SELTLowHighFlag.VariableFlag)) Then
					Return SelUISelectionType.VariableNode
				Else
					Return SelUISelectionType.VariableValue
				End If
			End If
		End If
	End Function

	''' <summary>
	''' Personal-value form of GetLowValueSelType with no hierarchy branch. The operator is already
	''' typed here, so it is compared without conversion, and HighFlag picks a fixed or variable
	''' range.
	''' </summary>
	Private Shared Function GetLowValuePersType( _
			ByVal iPersValue As ISelPersonalValue) As SelUISelectionType
		If iPersValue.LowFlag = SELTPersValFlag.Value Then
			If iPersValue.Operator <> SELTOperatorType.UnDef Then
				If iPersValue.HighFlag = SELTPersValFlag.Value Then
					Return SelUISelectionType.FixValueRange
				ElseIf iPersValue.HighFlag = SELTPersValFlag.Variable Then
					Return SelUISelectionType.VariableRange
				End If
			Else
				Return SelUISelectionType.FixValue
			End If
		End If
	End Function

	''' <summary>
	''' A personal hierarchy value is a parent node when NodeIObjName holds more than whitespace and
	''' a leaf node otherwise. A LowFlag other than Hierarchy returns the enum's zero value.
	''' </summary>
	Private Shared Function GetHierPersType( _
			ByVal iPersValue As ISelPersonalValue) As SelUISelectionType
		If iPersValue.LowFlag = SELTPersValFlag.Hierarchy Then
			 ' Is binds tighter than Not, so this reads as NodeIObjName IsNot Nothing, and AndAlso
			 ' means Trim runs only on a non-null name.
			 If ((Not (iPersValue.NodeIObjName) Is Nothing) AndAlso _
						Trim(iPersValue.NodeIObjName) <> "") Then
				Return SelUISelectionType.FixParentNode
			Else
				Return SelUISelectionType.FixLeafNode
			End If
		End If
	End Function

	''' <summary>
	''' For a full value, a non-blank NodeIObjName makes a parent node. Failing that, a high part
	''' flagged as a hierarchy with a non-empty ValueHighExt also makes a parent node, and anything
	''' else is a leaf. Example: blank NodeIObjName, HighFlag HierarchyFlag and ValueHighExt X give
	''' FixParentNode.
	''' </summary>
	Private Shared Function GetHierPersType( _
			ByVal iValue As ISelFullSelectedValue) As SelUISelectionType
		If iValue.HierNameFlag = SELTLowHighFlag.ValueFlag Then
			 If ((Not (iValue.NodeIObjName) Is Nothing) AndAlso _
						Trim(iValue.NodeIObjName) <> "") Then
				Return SelUISelectionType.FixParentNode
			Else
				If (iValue.HighFlag = SELTLowHighFlag.HierarchyFlag AndAlso _
						iValue.ValueHighExt <> "") Then
					Return SelUISelectionType.FixParentNode
				Else
					Return SelUISelectionType.FixLeafNode
				End If
			End If
		End If
	End Function


	''' <summary>
	''' A variable low part gives VariableRange for any defined operator and VariableValue for
	''' UnDef. Other LowFlag values return the enum's zero value.
	''' </summary>
	Private Shared Function GetLowVariablePersType( _
			ByVal iPersValue As ISelPersonalValue) As SelUISelectionType
		If iPersValue.LowFlag = SELTPersValFlag.Variable Then
			If iPersValue.Operator <> SELTOperatorType.UnDef Then
				Return SelUISelectionType.VariableRange
			Else
				Return SelUISelectionType.VariableValue
			End If
		End If
	End Function

	''' <summary>
	''' Shared metadata source built on first request. InitAll sets it back to Nothing, so the next
	''' DefaultValueSource call builds a new one.
	''' </summary>
	Private Shared psDefaultValueSource As ISelGetMetaData

	Friend Shared Function DefaultValueSource() As ISelGetMetaData
		If (psDefaultValueSource Is Nothing) Then
			' Built over a new SelRfcInterface only when the field is empty. Later calls get the
			' same instance until InitAll runs.
			psDefaultValueSource = New SelGetMetaData(New SelRfcInterface)
		End If
		Return psDefaultValueSource
	End Function

	''' <summary>
	''' Resets shared state in one call. The field is cleared and the data cache is emptied, so the
	''' source and the cached data are both rebuilt on their next use.
	''' </summary>
	Friend Shared Sub InitAll()
		psDefaultValueSource = Nothing
		SELDataCache.ClearCache()
	End Sub

	''' <summary>
	''' Builds a UI item from a full selected value. The key is the low key, or low - high for
	''' ranges, and a blank text falls back to the quoted key. Node types add the hierarchy key and
	''' text in parentheses. The sign sets the excluded flag, and a shift on either side marks
	''' HasOffset and rewrites the key and text through GetOffsetText.
	''' </summary>
	Friend Shared Function ToSelectionItem(ByVal iSelValue As ISelFullSelectedValue, _
			ByVal iConcatenated As Boolean, _
			ByVal iCompoundChar As Boolean) As SelUISelectionItem
		Dim lLowKey, lLowText, lHighKey As String
		Dim lIsExcluded As Boolean
		lLowKey = iSelValue.ValueLowExt
		lHighKey = iSelValue.ValueHighExt
		' The ...ExtNC values replace the ...Ext values only when the characteristic is compound
		' and not concatenated. In every other case the plain external values stay.
		If (iCompoundChar AndAlso Not iConcatenated) Then
			lLowKey = iSelValue.ValueLowExtNC
			lHighKey = iSelValue.ValueHighExtNC
		End If

		Dim lSelUISelType As SelUISelectionType
		' Only ValueFlag and VariableFlag are sorted here. Any other LowFlag leaves lSelUISelType
		' at its zero value, and the item is still built.
		Select Case iSelValue.LowFlag
			Case SELTLowHighFlag.ValueFlag 'ValueFlag
				lSelUISelType = GetLowValueSelType(iSelValue)
			Case SELTLowHighFlag.VariableFlag 'VariableFlag
				lSelUISelType = GetLowVariableSelType(iSelValue)
		End Select

		Dim lText As String = lLowKey
		lLowText = iSelValue.ValueLowText
		' Example: low key 0001 with no text gives the text '0001', wrapped in single quotes.
		If (lLowText Is Nothing OrElse Trim(lLowText) = "") Then
			lLowText = "'" & lText & "'"
		End If
		' Ranges rebuild both key and text. Low key A, high key B and no texts give the key A - B
		' and the text 'A' - 'B'.
		If ((lSelUISelType = SelUISelectionType.FixValueRange) OrElse (lSelUISelType = SelUISelectionType.VariableRange)) Then
			Dim lHighText As String
			Dim lTextOne As String = iSelValue.ValueLowText
			lHighText = iSelValue.ValueHighText
			lText = lLowKey & " - " & lHighKey

			' Each side falls back to its own quoted key, so a text on only one side still gives a
			' text on both sides of the dash.
			If lTextOne Is Nothing OrElse Trim(lTextOne).Length < 1 Then
				lTextOne = "'" & lLowKey & "'"
			End If
			If lHighText Is Nothing OrElse Trim(lHighText).Length < 1 Then
				lHighText = "'" & lHighKey & "'"
			End If

			lLowText = lTextOne & " - " & lHighText
		ElseIf (lSelUISelType = SelUISelectionType.FixLeafNode OrElse lSelUISelType = SelUISelectionType.FixParentNode OrElse lSelUISelType = SelUISelectionType.VariableNode) Then
			'Value.Keys = the variable / Value.Texts = the selected node 
			Dim lKeyText, lTextText As String
			' Node items keep the node key and text and add the hierarchy after them. Example: key
			' 1000 with hierarchy H1 and version 2 gives the key 1000 ( H1 , 2 ) with a trailing
			' space.
			lKeyText = GetVarHierExt(iSelValue)
			lTextText = GetVarHierText(iSelValue)

			' GetVarHierExt returns an empty string when the value has no fixed or variable
			' hierarchy name, and then nothing is appended.
			If Trim(lKeyText) <> "" Then
				lText = lText & " ( " & lKeyText & " ) "
				lLowText = lLowText & " ( " & lTextText & " ) "
			End If
		End If

		' Only the Excluding sign sets the flag. Any other converted sign counts as included.
		lIsExcluded = (SELConvert.ToSignType(iSelValue.ValueSign) = SELTSignType.Excluding)

		Dim cSelItem As SelUISelectionItem = New SelUISelectionItem(lSelUISelType, _
			lText, _
			lLowText, _
			lIsExcluded, _
			SELConvert.ToOperatorType(iSelValue.ValueOperator), _
			iSelValue)
		' A shift of empty or 0 means no offset. Any other string sets HasOffset, but the offset
		' helpers add a suffix only for a variable side whose shift parses as a non-zero number.
		If ((iSelValue.ShiftLow <> "" AndAlso iSelValue.ShiftLow <> "0") OrElse _
				(iSelValue.ShiftHigh <> "" AndAlso iSelValue.ShiftHigh <> "0")) Then
			cSelItem.HasOffset = True
			' Must run after the item exists, because GetOffsetText reads the source value back
			' from the item's Tag and overwrites Key and Text.
			GetOffsetText(cSelItem, iConcatenated, iCompoundChar)
		End If
		Return cSelItem
	End Function

	' Resets the Keys array to Texts Value Range has to show the Texts
	Friend Shared Function GetVarHierText(ByVal iValue As ISelFullSelectedValue) As String
		' Returns an empty string when there is no value or no fixed or variable hierarchy name.
		' Otherwise it returns the hierarchy text, or the quoted HierName when that text is empty,
		' then adds , version and , date-to when they are not blank. Example: empty HierText,
		' HierName H1 and version 2 give 'H1' , 2.
		Dim lKeyText As String = ""
		If iValue Is Nothing OrElse _
				(iValue.HierNameFlag <> SELTLowHighFlag.ValueFlag AndAlso _
				iValue.HierNameFlag <> SELTLowHighFlag.VariableFlag) Then Return lKeyText

		'Value.Keys = the variable / Value.Texts = the selected node 
		lKeyText = iValue.HierText
		If lKeyText Is Nothing OrElse lKeyText = "" Then
			lKeyText = "'" & iValue.HierName & "'"
		End If
		'VERy
		If ((Not (iValue.HierVersion) Is Nothing) AndAlso _
				Trim(iValue.HierVersion) <> "") Then
			lKeyText = lKeyText & " , " & iValue.HierVersion
		End If
		'ZLEVEL
		If ((Not (iValue.HierDateTo) Is Nothing) AndAlso _
				Trim(iValue.HierDateTo) <> "") Then
			lKeyText = lKeyText & " , " & iValue.HierDateTo
		End If
		Return lKeyText
	End Function

	''' <summary>
	''' Key form of GetVarHierText. It uses the same guard and suffixes but starts from the unquoted
	''' HierName, so H1 with version 2 gives H1 , 2.
	''' </summary>
	Friend Shared Function GetVarHierExt(ByVal iValue As ISelFullSelectedValue) As String
		Dim lKeyText As String = ""
		If iValue Is Nothing OrElse _
				(iValue.HierNameFlag <> SELTLowHighFlag.ValueFlag AndAlso _
				iValue.HierNameFlag <> SELTLowHighFlag.VariableFlag) Then Return lKeyText

		'Value.Keys = the variable / Value.Texts = the selected node 
		lKeyText = iValue.HierName
		'VERy
		If ((Not (iValue.HierVersion) Is Nothing) AndAlso _
				Trim(iValue.HierVersion) <> "") Then
			lKeyText = lKeyText & " , " & iValue.HierVersion
		End If
		'ZLEVEL
		If ((Not (iValue.HierDateTo) Is Nothing) AndAlso _
				Trim(iValue.HierDateTo) <> "") Then
			lKeyText = lKeyText & " , " & iValue.HierDateTo
		End If
		Return lKeyText
	End Function
	''' <summary>
	''' Wraps a hierarchy in a new selected value that carries only hierarchy data. LowFlag stays
	''' Undefined and HierNameFlag is ValueFlag, so GetVarHierExt and GetVarHierText will render it.
	''' Returns Nothing when either argument is missing.
	''' </summary>
	Friend Shared Function ToHierarchySelectionValue(ByVal iHierarchy As ISelHierarchy,
		ByVal iInfoObject As ISelInfoObject) As ISelFullSelectedValue
		Dim lDisplayText As String
		If iHierarchy Is Nothing OrElse iInfoObject Is Nothing Then Return Nothing

		Dim lValHierarchy As ISelFullSelectedValue = New SelSelectedValue
		lValHierarchy.LowFlag = SELTLowHighFlag.Undefined
		lValHierarchy.HierNameFlag = SELTLowHighFlag.ValueFlag
		lValHierarchy.HierName = iHierarchy.TechName
		lDisplayText = iHierarchy.DisplayText
		' A blank display text falls back to the technical name, so HierText is set from TechName
		' whenever no usable text exists.
		If Not lDisplayText Is Nothing AndAlso Trim(lDisplayText) <> String.Empty Then
			lValHierarchy.HierText = lDisplayText
		Else
			lValHierarchy.HierText = iHierarchy.TechName
		End If

		' The date-to part is copied only for time-dependent or structure-time-dependent objects,
		' and only when it is set. Its flag is set in the same step so the flag and the value stay
		' paired.
		If iInfoObject.IsTimeDependent OrElse iInfoObject.IsStructureTimeDependent Then
			'Add ZLEVEL if supported
			If Not iHierarchy.DateTo Is Nothing AndAlso _
					iHierarchy.DateTo <> "" Then
				lValHierarchy.HierDateToFlag = SELTLowHighFlag.ValueFlag
				lValHierarchy.HierDateTo = iHierarchy.DateTo
			End If
		End If

		' The version follows the same rule, gated by IsVersionDependent, and its flag is set only
		' together with the value.
		If (iInfoObject.IsVersionDependent) Then
			If ((Not (iHierarchy.Version) Is Nothing) AndAlso _
					iHierarchy.Version <> "") Then
				'Add VERSION if supported
				lValHierarchy.HierVersionFlag = SELTLowHighFlag.ValueFlag
				lValHierarchy.HierVersion = iHierarchy.Version
			End If
		End If
		Return lValHierarchy
	End Function

	''' <summary>
	''' Rewrites an item's Key and Text with shift suffixes taken from the ISelFullSelectedValue in
	''' its Tag. Items with any other tag are left unchanged. The low side is always handled, and
	''' the high side is added as low - high only for Between.
	''' </summary>
	Friend Shared Sub GetOffsetText(ByVal cSelItem As SelUISelectionItem, _
			ByVal iConcatenated As Boolean, _
			ByVal iCompoundChar As Boolean)
		Dim lISelValue As ISelFullSelectedValue
		Dim lLowText As String = ""
		Dim lLowExt As String = ""
		Dim lHighText As String = ""
		Dim lHighExt As String = ""

		If TypeOf cSelItem.Tag Is ISelFullSelectedValue Then
			lISelValue = CType(cSelItem.Tag, ISelFullSelectedValue)
			lLowText = lISelValue.ValueLowText
			lLowExt = lISelValue.ValueLowExt
			lHighText = lISelValue.ValueHighText
			lHighExt = lISelValue.ValueHighExt
			' The ByRef text arguments start as the value's own texts. The helpers replace the ext
			' strings from the value and fill blank texts with the quoted key.
			GetLowOffsetText(lISelValue, iConcatenated, iCompoundChar, lLowText, lLowExt)
			cSelItem.Key = lLowExt
			cSelItem.Text = lLowText
			' Only Between gives a two-sided key and text. With any other operator the item keeps
			' the low-only result, even if a high value exists.
			If (SELConvert.ToOperatorType(lISelValue.ValueOperator) = SELTOperatorType.Between) Then
				GetHighOffsetText(lISelValue, iConcatenated, iCompoundChar, lHighText, lHighExt)
				cSelItem.Key = lLowExt & " - " & lHighExt
				cSelItem.Text = lLowText & " - " & lHighText
			End If
		End If
	End Sub

	''' <summary>
	''' Sets cLowExt from the value, using the NC form under the same compound rule as
	''' ToSelectionItem, and fills a blank cLowText with the quoted key. For a variable low side it
	''' then wraps both in parentheses and appends the shift. Example: key V1 with ShiftLow 3 gives
	''' (V1)+3, and ShiftLow -2 gives (V1)-2.
	''' </summary>
	Private Shared Sub GetLowOffsetText(ByVal iValue As ISelFullSelectedValue, _
			ByVal iConcatenated As Boolean, _
			ByVal iCompoundChar As Boolean, _
			ByRef cLowText As String, _
			ByRef cLowExt As String)
		Dim lShiftL As Integer = 0

		cLowExt = iValue.ValueLowExt

		If (iCompoundChar AndAlso Not iConcatenated) Then
			cLowExt = iValue.ValueLowExtNC
		End If

		If cLowText Is Nothing OrElse cLowText = "" Then
			cLowText = "'" & cLowExt & "'"
		End If
		If (iValue.LowFlag = SELTLowHighFlag.VariableFlag) Then
			If iValue.ShiftLow <> "" Then
				' A non-numeric shift leaves lShiftL at 0, so nothing is appended. The numeric
				' string is assigned to the Integer through VB's implicit conversion.
				If IsNumeric(iValue.ShiftLow) Then
					lShiftL = iValue.ShiftLow
				End If
				If (lShiftL > 0) Then
					cLowText = "(" & cLowText & ")+" & iValue.ShiftLow
					cLowExt = "(" & cLowExt & ")+" & iValue.ShiftLow
				ElseIf (lShiftL < 0) Then
					' Negative shifts get no added sign, because the minus comes from the number
					' itself. CInt then CStr also normalise the string, so -02 becomes -2.
					cLowText = "(" & cLowText & ")" & CStr(CInt(iValue.ShiftLow))
					cLowExt = "(" & cLowExt & ")" & CStr(CInt(iValue.ShiftLow))
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Mirror of GetLowOffsetText for the high side, using ValueHighExt, ValueHighExtNC, HighFlag
	''' and ShiftHigh.
	''' </summary>
	Private Shared Sub GetHighOffsetText(ByVal iValue As ISelFullSelectedValue, _
			ByVal iConcatenated As Boolean, _
			ByVal iCompoundChar As Boolean, _
			ByRef cHighText As String, _
			ByRef cHighExt As String)

		Dim lShiftH As Integer = 0

		cHighExt = iValue.ValueHighExt

		If (iCompoundChar AndAlso Not (iConcatenated)) Then
			cHighExt = iValue.ValueHighExtNC
		End If

		If cHighText Is Nothing OrElse cHighText = "" Then
			cHighText = "'" & cHighExt & "'"
		End If
		If (iValue.HighFlag = SELTLowHighFlag.VariableFlag) Then
			If iValue.ShiftHigh <> "" Then
				If IsNumeric(iValue.ShiftHigh) Then
					lShiftH = iValue.ShiftHigh
				End If
				If (lShiftH > 0) Then
					cHighText = "(" & cHighText & ")+" & iValue.ShiftHigh
					cHighExt = "(" & cHighExt & ")+" & iValue.ShiftHigh
				ElseIf (lShiftH < 0) Then
					cHighText = "(" & cHighText & ")" & CStr(CInt(iValue.ShiftHigh))
					cHighExt = "(" & cHighExt & ")" & CStr(CInt(iValue.ShiftHigh))
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Builds a UI item from a personal value, with TechName as key, DisplayText as text and the
	''' personal value as tag. Compound maps straight to the Compound type. An unknown LowFlag shows
	''' a message box, and the item is still built with the zero selection type.
	''' </summary>
	Friend Shared Function ToSelectionItem(ByVal iPersValue As ISelPersonalValue) As SelUISelectionItem
		Dim lSelUISelType As SelUISelectionType
		Dim lIsExcluded As Boolean
		Select Case iPersValue.LowFlag
			Case SELTPersValFlag.Value 'ValueFlag
				lSelUISelType = GetLowValuePersType(iPersValue)
			Case SELTPersValFlag.ConcatenatedTexts
				lSelUISelType = GetLowValuePersType(iPersValue)
			Case SELTPersValFlag.Variable 'VariableFlag
				lSelUISelType = GetLowVariablePersType(iPersValue)
			Case SELTPersValFlag.Hierarchy 'HierValue.Flag                    
				lSelUISelType = GetHierPersType(iPersValue)
			Case SELTPersValFlag.Compound
				lSelUISelType = SelUISelectionType.Compound
			Case Else
				MsgBox(" Not a valid Personal Value ")
		End Select

		' The sign is already typed on personal values, so it is compared without conversion.
		lIsExcluded = (iPersValue.Sign = SELTSignType.Excluding)

		Dim cSelItem As SelUISelectionItem = New SelUISelectionItem(lSelUISelType, _
			iPersValue.TechName, _
			iPersValue.DisplayText, _
			lIsExcluded, _
			iPersValue.Operator, _
			iPersValue)

		Return cSelItem
	End Function

	''' <summary>
	''' Makes a fixed-value item from a date. The key is yyyyMMdd, the text uses the current
	''' culture's short date pattern, the item is never excluded and has no operator, and the Date
	''' itself becomes the tag.
	''' </summary>
	Friend Shared Function ToSelectionItem(ByVal piDate As Date) As SelUISelectionItem
		Dim lSelUISelType As SelUISelectionType
		Dim lIsExcluded As Boolean

		lSelUISelType = SelUISelectionType.FixValue
		lIsExcluded = False

		Dim cSelItem As SelUISelectionItem = New SelUISelectionItem(lSelUISelType, _
			piDate.ToString("yyyyMMdd"), _
			piDate.ToString("d"), _
			lIsExcluded, _
			SELTOperatorType.UnDef, _
			piDate)

		Return cSelItem
	End Function

	''' <summary>
	''' Maps each presentation to its display mode one to one. Any presentation not listed gives
	''' Default.
	''' </summary>
	Friend Shared Function ToUIDisplayMode(ByVal iPresentation As SELTPresentation) As SelUIDisplayMode
		Select Case iPresentation
			Case SELTPresentation.Keys
				Return SelUIDisplayMode.Key
			Case SELTPresentation.KeysAndTexts
				Return SelUIDisplayMode.KeyText
			Case SELTPresentation.Texts
				Return SelUIDisplayMode.Text
			Case SELTPresentation.TextsAndKeys
				Return SelUIDisplayMode.TextKey
			Case Else
				Return SelUIDisplayMode.Default
		End Select
	End Function

	''' <summary>
	''' Builds the conditions for one tool and view. Fixed values add a Texts or ConcatenatedTexts
	''' condition and, if hierarchies are allowed, a Hierarchy one. Favorites and History also add a
	''' Compound condition when either multiplicity is above One. The variable and auto views add
	''' one Variable condition. The buffer is cut down to the used length at the end.
	''' </summary>
	Friend Shared Function GetFilterConditions(ByVal iTool As SelUIToolType, _
			ByVal iView As SelUIViewType, _
			ByVal iMultiplicity As SELTMultiplicity, _
			ByVal iHierMultiplicity As SELTMultiplicity, _
			Optional ByVal iOnlyIntervals As Boolean = False, _
			Optional ByVal iOnlyConcatenatedValues As Boolean = False) As SelPersFilterCondition()

		Dim lIndex As Integer
		' Eleven slots, 0 to 10, of which no branch fills more than three.
		Dim lCond(10) As SelPersFilterCondition
		Dim lOneCond As SelPersFilterCondition
		lIndex = 0
		lOneCond = New SelPersFilterCondition
		Select Case iTool
			Case SelUIToolType.SingleValues
				If iView = SelUIViewType.FixValues Then
					If iOnlyConcatenatedValues Then
						lOneCond.ValueFlag = SELTPersValFlag.ConcatenatedTexts
					Else
						lOneCond.ValueFlag = SELTPersValFlag.Texts
					End If
					'for single values range point need to be choosen even
					'if the multiplicity is one to avoid allocation of set obj.
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
					Else
						lOneCond.ParameterSelection = SELTParameterSelection.All
					End If
					' iOnlyIntervals overrides whatever the multiplicity chose, and the same
					' override follows every ParameterSelection choice below.
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					lCond(0) = lOneCond
					lIndex = lIndex + 1
					' The hierarchy multiplicity is judged on its own, so a Hierarchy condition
					' can be added even when values are limited to one.
					If iHierMultiplicity <> SELTMultiplicity.NoAllowed Then
						lOneCond.ValueFlag = SELTPersValFlag.Hierarchy
						If iHierMultiplicity = SELTMultiplicity.One Then
							lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
						Else
							lOneCond.ParameterSelection = SELTParameterSelection.All
						End If
						If iOnlyIntervals Then
							lOneCond.ParameterSelection = SELTParameterSelection.Intervals
						End If
						lOneCond.Sign = SELTSignType.Including
						lCond(lIndex) = lOneCond
						lIndex = lIndex + 1
					End If
				ElseIf iView = SelUIViewType.AutoValues Or iView = SelUIViewType.Variables Then
					lOneCond.ValueFlag = SELTPersValFlag.Variable
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
					Else
						lOneCond.ParameterSelection = SELTParameterSelection.All
					End If
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					lCond(lIndex) = lOneCond
					lIndex = lIndex + 1
				End If
			Case SelUIToolType.ValueRanges
				If iView = SelUIViewType.FixValues Then
					If iOnlyConcatenatedValues Then
						lOneCond.ValueFlag = SELTPersValFlag.ConcatenatedTexts
					Else
						lOneCond.ValueFlag = SELTPersValFlag.Texts
					End If
					' ValueRanges sets ParameterSelection only for multiplicity One or for
					' iOnlyIntervals. Otherwise the condition keeps the value a new
					' SelPersFilterCondition starts with.
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					lCond(0) = lOneCond
					lIndex = lIndex + 1
				ElseIf iView = SelUIViewType.AutoValues Or iView = SelUIViewType.Variables Then
					lOneCond.ValueFlag = SELTPersValFlag.Variable
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					lCond(lIndex) = lOneCond
					lIndex = lIndex + 1
				End If
			Case SelUIToolType.Favorites
				If iView = SelUIViewType.FixValues Then
					'for favorites - History Range point needs to be choosen even
					'if the multiplicity is one to avoid allocation of set obj.
					If iOnlyConcatenatedValues Then
						lOneCond.ValueFlag = SELTPersValFlag.ConcatenatedTexts
					Else
						lOneCond.ValueFlag = SELTPersValFlag.Texts
					End If
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
					End If
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					lCond(0) = lOneCond
					lIndex = lIndex + 1
					If iHierMultiplicity <> SELTMultiplicity.NoAllowed Then
						lOneCond.ValueFlag = SELTPersValFlag.Hierarchy
						If iHierMultiplicity = SELTMultiplicity.One Then
							lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
						End If
						If iOnlyIntervals Then
							lOneCond.ParameterSelection = SELTParameterSelection.Intervals
						End If
						lOneCond.Sign = SELTSignType.Including
						lCond(lIndex) = lOneCond
						lIndex = lIndex + 1
					End If
					'	Range
					If (iMultiplicity > SELTMultiplicity.One) OrElse _
							(iHierMultiplicity > SELTMultiplicity.One) Then
						lOneCond.ValueFlag = SELTPersValFlag.Compound
						lOneCond.ParameterSelection = SELTParameterSelection.All
						If iOnlyIntervals Then
							lOneCond.ParameterSelection = SELTParameterSelection.Intervals
						End If
						lOneCond.Sign = SELTSignType.Including
						lCond(lIndex) = lOneCond
						lIndex = lIndex + 1
					End If
				ElseIf iView = SelUIViewType.AutoValues Or iView = SelUIViewType.Variables Then
					lOneCond.ValueFlag = SELTPersValFlag.Variable
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
					End If
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					lCond(lIndex) = lOneCond
					lIndex = lIndex + 1
				End If
			Case SelUIToolType.History
				If iView = SelUIViewType.FixValues Then
					'for history range needs to be choosen even
					'if the multiplicity is one to avoid allocation of set  
					If iOnlyConcatenatedValues Then
						lOneCond.ValueFlag = SELTPersValFlag.ConcatenatedTexts
					Else
						lOneCond.ValueFlag = SELTPersValFlag.Texts
					End If
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
					End If
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					' History stores its first condition at lIndex rather than 0, and lIndex is
					' still 0 at this point.
					lCond(lIndex) = lOneCond
					lIndex = lIndex + 1
					If iHierMultiplicity <> SELTMultiplicity.NoAllowed Then
						lOneCond.ValueFlag = SELTPersValFlag.Hierarchy
						If iHierMultiplicity = SELTMultiplicity.One Then
							lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
						End If
						If iOnlyIntervals Then
							lOneCond.ParameterSelection = SELTParameterSelection.Intervals
						End If
						lOneCond.Sign = SELTSignType.Including
						lCond(lIndex) = lOneCond
						lIndex = lIndex + 1
					End If
					'	Range
					If (iMultiplicity > SELTMultiplicity.One) OrElse _
							(iHierMultiplicity > SELTMultiplicity.One) Then
						lOneCond.ValueFlag = SELTPersValFlag.Compound
						lOneCond.ParameterSelection = SELTParameterSelection.All
						If iOnlyIntervals Then
							lOneCond.ParameterSelection = SELTParameterSelection.Intervals
						End If
						lOneCond.Sign = SELTSignType.Including
						lCond(lIndex) = lOneCond
						lIndex = lIndex + 1
					End If
				ElseIf iView = SelUIViewType.AutoValues Or iView = SelUIViewType.Variables Then
					lOneCond.ValueFlag = SELTPersValFlag.Variable
					If iMultiplicity = SELTMultiplicity.One Then
						lOneCond.ParameterSelection = SELTParameterSelection.Arithmetic
					End If
					If iOnlyIntervals Then
						lOneCond.ParameterSelection = SELTParameterSelection.Intervals
					End If
					lOneCond.Sign = SELTSignType.Including
					lCond(lIndex) = lOneCond
					lIndex = lIndex + 1
				End If
			Case Else
				' Unknown tools set lCond to Nothing. ReDim Preserve below then makes a new
				' one-element array.
				lCond = Nothing
		End Select
		' lIndex holds the count of filled slots, and taking one away turns it into the last index
		' ReDim needs. Example: two conditions give index 1 and a two-element array. With no slot
		' filled it stays 0, so the result still has one element, left empty.
		If lIndex > 0 Then
			lIndex = lIndex - 1
		End If
		ReDim Preserve lCond(lIndex)
		Return lCond
	End Function

	''' <summary>
	''' Works out the view and multiplicities from the context's selection object and passes them
	''' on. Every branch picks FixValues. Only a range-only object differs: it passes
	''' RangeMultiplicity as the value multiplicity and forces intervals.
	''' </summary>
	Friend Shared Function GetFilterConditions(ByVal iTool As SelUIToolType, _
			ByVal iContext As ISelContext) As SelPersFilterCondition()

		Dim lView As SelUIViewType
		Dim lValueMultiplicity As SELTMultiplicity
		Dim lHierMultiplicity As SELTMultiplicity
		Dim lOnlyIntervals As Boolean = False

		If (iContext.SelectionObject.RangeMultiplicity > SELTMultiplicity.NoAllowed AndAlso _
				iContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.NoAllowed AndAlso _
				iContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NoAllowed) Then
			lView = SelUIViewType.FixValues
			lValueMultiplicity = iContext.SelectionObject.RangeMultiplicity
			lHierMultiplicity = iContext.SelectionObject.HierMultiplicity
			lOnlyIntervals = True
			' MERGE: added for Hierarchy selection
		ElseIf (iContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.NoAllowed AndAlso _
				iContext.SelectionObject.HierMultiplicity > SELTMultiplicity.NoAllowed) Then
			lView = SelUIViewType.FixValues
			lValueMultiplicity = iContext.SelectionObject.ValueMultiplicity
			lHierMultiplicity = iContext.SelectionObject.HierMultiplicity
		Else
			lView = SelUIViewType.FixValues
			lValueMultiplicity = iContext.SelectionObject.ValueMultiplicity
			lHierMultiplicity = iContext.SelectionObject.HierMultiplicity
		End If

		Return GetFilterConditions(iTool, _
			lView, _
			lValueMultiplicity, _
			lHierMultiplicity, _
			lOnlyIntervals, _
			False)

	End Function

	''' <summary>
	''' Filter for drop-down lists, always with the SingleValues tool and with hierarchies not
	''' allowed. Objects without variables use fixed values, or CustomRange with the range
	''' multiplicity when single values are not allowed. Objects with variables but no values use
	''' the Variables view. Returns Nothing without a context or selection object.
	''' </summary>
	Friend Shared Function GetDDFilterConditions(ByVal iContext As ISelContext) As SelPersFilterCondition()
		If iContext Is Nothing OrElse iContext.SelectionObject Is Nothing Then Return Nothing
		Dim lValueMultiplicity As SELTMultiplicity

		Dim lTool As SelUIToolType
		Dim lView As SelUIViewType

		If Not iContext.SelectionObject.AllowVariables Then
			lTool = SelUIToolType.SingleValues
			If iContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.NoAllowed AndAlso _
				iContext.SelectionObject.RangeMultiplicity > SELTMultiplicity.NoAllowed Then
				lView = SelUIViewType.CustomRange
				lValueMultiplicity = iContext.SelectionObject.RangeMultiplicity
			Else
				lView = SelUIViewType.FixValues
				lValueMultiplicity = iContext.SelectionObject.ValueMultiplicity
			End If
		ElseIf Not iContext.SelectionObject.AllowValues Then
			lTool = SelUIToolType.SingleValues
			lView = SelUIViewType.Variables
			lValueMultiplicity = iContext.SelectionObject.ValueMultiplicity
		End If

		Return GetFilterConditions(lTool, lView, lValueMultiplicity, SELTMultiplicity.NoAllowed, False, False)
	End Function

	''' <summary>
	''' Replaces cHierarchy with the entry in iHierarchies that has the same TechName. The loop does
	''' not stop at a match, so with duplicates the last one wins. With no match, or a missing
	''' argument, cHierarchy is left as passed.
	''' </summary>
	Friend Shared Sub GetBestMatchedHierarchy(ByRef cHierarchy As ISelHierarchy, _
			ByVal iHierarchies As ISelHierarchies)
		Dim lHierarchy As ISelHierarchy
		If cHierarchy Is Nothing OrElse iHierarchies Is Nothing Then Return

		For Each lHierarchy In iHierarchies
			If lHierarchy.TechName = cHierarchy.TechName Then
				cHierarchy = lHierarchy
			End If
		Next lHierarchy
	End Sub

	''' <summary>
	''' Creates a default drop-down context for the info object, limited to one single value with no
	''' ranges or hierarchies. It copies the read mode, provider, session, concatenation and editor
	''' settings. Returns Nothing when either argument is missing.
	''' </summary>
	Friend Shared Function CopyToValueHelpContext(ByVal iInfoObject As ISelInfoObject, _
			ByVal iValueSource As ISelGetMetaData, _
			Optional ByVal iAllowValueHelp As Boolean = True) As ISelContext
		If iInfoObject Is Nothing OrElse iValueSource Is Nothing Then Return Nothing

		Dim lContext As ISelContext = SELContextFactory.GetDefaultContext(SELTCaller.DropDownListDialog, iInfoObject.TechName)

		lContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.One
		lContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.NoAllowed
		lContext.SelectionObject.HierMultiplicity = SELTMultiplicity.NoAllowed
		lContext.SelectionObject.AllowValueHelp = iAllowValueHelp
		lContext.SelectionObject.ReadMode = iInfoObject.ReadMode
		lContext.SelectionObject.UserSetReadMode = iInfoObject.UserSetReadMode
		lContext.SelectionObject.InfoProviderName = iInfoObject.InfoProviderName
		lContext.SelectionObject.SessionHandle = iInfoObject.SessionHandle
		lContext.SelectionObject.UseConcatenatedValue = iInfoObject.UseConcatenatedValue
		lContext.SelectionObject.VariableEditor = iInfoObject.VariableEditor
		lContext.SelectorType = SELTSelectorType.Generic
		Return lContext
	End Function

	''' <summary>
	''' Returns a new collection from iAllVariables.CreateVariables, filled by one of three filters:
	''' date variables, version variables, or variables that are neither. The date flag wins when
	''' both flags are set. An UnDef variable type runs the chosen filter twice, for InputValue and
	''' then InputHierarchies, adding to the same collection.
	''' </summary>
	Friend Shared Function FilterVariables(ByVal iVariableType As SELTVariableType, _
			ByVal iParameterSelection As SELTParameterSelection, _
			ByVal iAllVariables As ISelVariables, _
			Optional ByVal iOnlyDateVariables As Boolean = False, _
			Optional ByVal iOnlyVersionVariables As Boolean = False) As ISelVariables
		Dim lVars As ISelVariables

		lVars = iAllVariables.CreateVariables

		If (iOnlyDateVariables) Then
			If iVariableType = SELTVariableType.UnDef Then
				FilterDateVarsByVariableType(SELTVariableType.InputValue, _
					iParameterSelection, iAllVariables, lVars)
				FilterDateVarsByVariableType(SELTVariableType.InputHierarchies, _
					iParameterSelection, iAllVariables, lVars)
			Else
				FilterDateVarsByVariableType(iVariableType, iParameterSelection, iAllVariables, lVars)
			End If
		ElseIf (iOnlyVersionVariables) Then
			If iVariableType = SELTVariableType.UnDef Then
				FilterVersVarsByVariableType(SELTVariableType.InputValue, _
					iParameterSelection, iAllVariables, lVars)
				FilterVersVarsByVariableType(SELTVariableType.InputHierarchies, _
					iParameterSelection, iAllVariables, lVars)
			Else
				FilterVersVarsByVariableType(iVariableType, iParameterSelection, iAllVariables, lVars)
			End If
		Else
			If iVariableType = SELTVariableType.UnDef Then
				FilterByVariableType(SELTVariableType.InputValue, iParameterSelection, iAllVariables, lVars)
				FilterByVariableType(SELTVariableType.InputHierarchies, iParameterSelection, iAllVariables, lVars)
			Else
				FilterByVariableType(iVariableType, iParameterSelection, iAllVariables, lVars)
			End If
		End If
		Return lVars
	End Function
	''' <summary>
	''' Matching rules for each requested selection. Single takes Arithmetic only. All takes
	''' Arithmetic or MultipleSingle. Intervals takes Intervals only. MultipleIntervals takes Intervals or
	''' MultipleIntervals. All_Types takes any. UnDef adds nothing, and any other value throws.
	''' </summary>
	Private Shared Sub FilterByVariableType(ByVal iVariableType As SELTVariableType, _
			ByVal iParameterSelection As SELTParameterSelection, _
			ByVal iAllVariables As ISelVariables, _
			ByRef cVariables As ISelVariables)
		Dim lVar As ISelVariable
		' Every case also needs the requested variable type and leaves out date and version
		' variables. The date and version subs below keep the same cases but require IsDate or
		' IsVersion instead.
		Select Case iParameterSelection
			Case SELTParameterSelection.Single 'Arithmetic
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Arithmetic AndAlso _
							lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso Not lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.All 'All
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Arithmetic OrElse _
							lVar.ParameterSelection = SELTParameterSelection.MultipleSingle Then
						If lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso Not lVar.IsVersion Then
							cVariables.Add(lVar)
						End If
					End If
				Next lVar
			Case SELTParameterSelection.Intervals 'Intervals
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Intervals AndAlso _
							lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso Not lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.MultipleIntervals 'Intervals
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Intervals OrElse _
							lVar.ParameterSelection = SELTParameterSelection.MultipleIntervals Then
						If lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso Not lVar.IsVersion Then
							 cVariables.Add(lVar)
						End If
					End If
				Next lVar
			Case SELTParameterSelection.All_Types 'ALL_TYPES
				For Each lVar In iAllVariables
					If lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso Not lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			' Adds nothing, so FilterVariables returns an empty collection for an UnDef parameter
			' selection.
			Case SELTParameterSelection.UnDef 'UnDef
				'This case should be check in the caller function
			Case Else
				' CStr of the enum puts its numeric value in the message.
				Throw New Exception("Type of Variable not supported : " & _
					CStr(iParameterSelection))
		End Select
	End Sub

	''' <summary>
	''' Same matching rules as FilterByVariableType, except that a variable must be a date and not a
	''' version.
	''' </summary>
	Private Shared Sub FilterDateVarsByVariableType(ByVal iVariableType As SELTVariableType, _
			ByVal iParameterSelection As SELTParameterSelection, _
			ByVal iAllVariables As ISelVariables, _
			ByRef cVariables As ISelVariables)
		Dim lVar As ISelVariable
		Select Case iParameterSelection
			Case SELTParameterSelection.Single 'Arithmetic
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Arithmetic AndAlso _
							lVar.VariableType = iVariableType AndAlso _
							lVar.IsDate AndAlso Not lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.All 'All
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Arithmetic OrElse _
							lVar.ParameterSelection = SELTParameterSelection.MultipleSingle Then
						If lVar.VariableType = iVariableType AndAlso _
							lVar.IsDate AndAlso Not lVar.IsVersion Then
							cVariables.Add(lVar)
						End If
					End If
				Next lVar
			Case SELTParameterSelection.Intervals 'Intervals
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Intervals AndAlso _
							lVar.VariableType = iVariableType AndAlso _
							lVar.IsDate AndAlso Not lVar.IsVersion Then
						 cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.MultipleIntervals 'Intervals
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Intervals OrElse _
							lVar.ParameterSelection = SELTParameterSelection.MultipleIntervals Then
						If lVar.VariableType = iVariableType AndAlso _
							lVar.IsDate AndAlso Not lVar.IsVersion Then
							cVariables.Add(lVar)
						End If
					End If
				Next lVar
			Case SELTParameterSelection.All_Types 'ALL_TYPES
				For Each lVar In iAllVariables
					If lVar.VariableType = iVariableType AndAlso _
							lVar.IsDate AndAlso Not lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.UnDef 'UnDef
				'This case should be check in the caller function
			Case Else
				Throw New Exception("Type of Variable not supported : " & _
					CStr(iParameterSelection))
		End Select
	End Sub

	''' <summary>
	''' Same matching rules as FilterByVariableType, except that a variable must be a version and
	''' not a date.
	''' </summary>
	Private Shared Sub FilterVersVarsByVariableType(ByVal iVariableType As SELTVariableType, _
			ByVal iParameterSelection As SELTParameterSelection, _
			ByVal iAllVariables As ISelVariables, _
			ByRef cVariables As ISelVariables)
		Dim lVar As ISelVariable
		Select Case iParameterSelection
			Case SELTParameterSelection.Single 'Arithmetic
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Arithmetic AndAlso _
							lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.All 'All
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Arithmetic OrElse _
							lVar.ParameterSelection = SELTParameterSelection.MultipleSingle Then
						If lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso lVar.IsVersion Then
							cVariables.Add(lVar)
						End If
					End If
				Next lVar
			Case SELTParameterSelection.Intervals 'Intervals
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Intervals AndAlso _
							lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.MultipleIntervals 'Intervals
				For Each lVar In iAllVariables
					If lVar.ParameterSelection = SELTParameterSelection.Intervals OrElse _
							lVar.ParameterSelection = SELTParameterSelection.MultipleIntervals Then
						If lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso lVar.IsVersion Then
							cVariables.Add(lVar)
						End If
					End If
				Next lVar
			Case SELTParameterSelection.All_Types 'ALL_TYPES
				For Each lVar In iAllVariables
					If lVar.VariableType = iVariableType AndAlso _
							Not lVar.IsDate AndAlso lVar.IsVersion Then
						cVariables.Add(lVar)
					End If
				Next lVar
			Case SELTParameterSelection.UnDef 'UnDef
				'This case should be check in the caller function
			Case Else
				Throw New Exception("Type of Variable not supported : " & _
					CStr(iParameterSelection))
		End Select
	End Sub

	''' <summary>
	''' Returns the first variable whose TechName equals iName, so the loop stops at the first
	''' match. Returns Nothing when none matches.
	''' </summary>
	Private Shared Function SelectVariableByTechName(ByVal iName As String, _
			ByVal iVariables As ISelVariables) As ISelVariable

		' 1567830 WHEN 2 VARIABLE WITH THE SAME TECHNICAL NAME MUST BE SELECTED THE LAST ONE
		' FOUND WAS ALWAYS SELECTED
		For Each lVar As ISelVariable In iVariables
			If lVar.TechName = iName Then
				Return lVar
			End If
		Next
	End Function

	''' <summary>
	''' Allows an offset only for a variable value or range item when the info object permits
	''' variable offsets. The item's tag must also resolve to a variable with Single or Intervals
	''' parameter selection. ValueLowInt, ValueLowIntNC, ValueHighInt and ValueHighIntNC are tried
	''' in that order as collection keys, and after them the Ext names go through
	''' SelectVariableByTechName. Returns False when there are no variables.
	''' </summary>
	Friend Shared Function IsOffsetAllowed(ByVal lSelItem As ISelUISelectionItem, _
			ByVal iInfoObject As ISelInfoObject, _
			ByVal iVariables As ISelVariables) As Boolean
		Dim lIsAllowed As Boolean = False
		If (iVariables Is Nothing OrElse iVariables.Count < 1) Then Return False
		Dim lSelValue As ISelFullSelectedValue
		Dim lVar As ISelVariable
		If lSelItem.SelectionType = SelUISelectionType.VariableValue OrElse _
				lSelItem.SelectionType = SelUISelectionType.VariableRange Then
			'RECA 1352502 [VBU CHART] Variable offset : IF ALLOW VAR. OFFSET FLAG IS ON ON AN INFOOBJECT OLAPPARAM
			'IS PASSED TO VBU. IN THIS CASE THE BEHAVIOR HAS TO BE ENABLED
			If iInfoObject.AllowVariableOffset Then
				If TypeOf lSelItem.Tag Is ISelFullSelectedValue Then
					lSelValue = CType(lSelItem.Tag, ISelFullSelectedValue)
					' Only the first non-null property is used, even if looking it up finds no
					' variable.
					If (lSelValue.ValueLowInt IsNot Nothing) Then
						lVar = iVariables(lSelValue.ValueLowInt)
					ElseIf (lSelValue.ValueLowIntNC IsNot Nothing) Then
						lVar = iVariables(lSelValue.ValueLowIntNC)
					ElseIf (lSelValue.ValueHighInt IsNot Nothing) Then
						lVar = iVariables(lSelValue.ValueHighInt)
					ElseIf (lSelValue.ValueHighIntNC IsNot Nothing) Then
						lVar = iVariables(lSelValue.ValueHighIntNC)
					ElseIf (lSelValue.ValueLowExt IsNot Nothing) Then
						lVar = SelectVariableByTechName(lSelValue.ValueLowExt, iVariables)
					ElseIf (lSelValue.ValueLowExtNC IsNot Nothing) Then
						lVar = SelectVariableByTechName(lSelValue.ValueLowExtNC, iVariables)
					ElseIf (lSelValue.ValueHighExt IsNot Nothing) Then
						lVar = SelectVariableByTechName(lSelValue.ValueHighExt, iVariables)
					ElseIf (lSelValue.ValueHighExtNC IsNot Nothing) Then
						lVar = SelectVariableByTechName(lSelValue.ValueHighExtNC, iVariables)
					End If
					If lVar IsNot Nothing Then
						If (lVar.ParameterSelection = SELTParameterSelection.Single OrElse _
								lVar.ParameterSelection = SELTParameterSelection.Intervals) Then
							lIsAllowed = True
						End If
					End If
				End If
			End If
		End If
		Return lIsAllowed
	End Function
	''' <summary>
	''' Returns iValue as given, whatever the other three arguments are.
	''' </summary>
	Friend Shared Function ToTechnicalName(ByVal iValue As String, ByVal iValueNC As String, _
		ByVal iIsConcatenated As Boolean, ByVal iIsCompound As Boolean) As String
		Return iValue
	End Function


End Class
