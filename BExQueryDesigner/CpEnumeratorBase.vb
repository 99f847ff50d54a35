' Defines enumerated designer properties whose values are short code strings: value presentation
' and its text kind, variable type, visualization level, zero presentation, and zero suppression
' with the area it affects. Each class sets its metadata and display text in Init and can narrow
' the meta values offered in ValuesAllowed according to its owner. Several pairs share a single
' backend code. The AbapValue setters split an incoming code into one designer value, and ToAbap
' rebuilds the code from two linked objects: QDpValuePresentation with QDpValuePresentationText,
' and QDpZeroSuppression with QDpZeroSuppressionUsage.
Imports System.Collections.Generic
Friend Class QDpValuePresentation
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "ValuePresentation"
	Public Const Nil As String = ""
	''' <summary>
	''' DefaultValue "0" matches none of the branches in ToAbap, so it converts to "" just as Nil
	''' does.
	''' </summary>
	Public Const DefaultValue As String = "0"
	Public Const NoDisplay As String = "1"
	Public Const KeyText As String = "2"
	Public Const Text As String = "3"
	Public Const Key As String = "4"
	Public Const TextKey As String = "5"

	Protected Overrides Sub Init()
		pValuesAllowedRestricted = True
		pCharacteristic = QDmMetaBase.MetaValuePresentation
		pDisplayText = QDgGlobal.TextPool("339", "Display as...")
	End Sub

	Public Sub New(ByVal iOwner As IQDCollectionEntry)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	Private mValuePresentationText As QDpValuePresentationText = Nothing

	Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iValuePresentationText As QDpValuePresentationText)
		MyBase.New(iOwner, cPropertyName)
		mValuePresentationText = iValuePresentationText
	End Sub

	Public Overrides Property AbapValue() As String
		Get
			Return Value
		End Get
		Set(ByVal Value As String)
			' One backend code carries both the presentation and the text kind, and only the
			' presentation part is kept here. For example, "F" becomes KeyText ("2"), and
			' QDpValuePresentationText reads the same "F" as MediumText.
			Dim lValue As String
			Select Case Value
				Case "6"
					lValue = NoDisplay
				Case "2"
					lValue = Key
				Case "0", "E", "F", "G"
					lValue = KeyText
				Case "1", "4", "5", "7"
					lValue = Text
				Case "3", "B", "C", "D"
					lValue = TextKey
				Case Else
					' Codes not listed are stored unchanged, so an unknown code such as "A" passes
					' straight through as the designer value.
					lValue = Value
			End Select
               MyBase.Value = lValue
		End Set
	End Property

	''' <summary>
	''' Reverses the two AbapValue setters by combining this presentation with the text kind of the
	''' given object. For example, Text with MediumText ("1") gives "5", and reading "5" back yields
	''' Text and MediumText again. Any other presentation value, including Nil and DefaultValue,
	''' gives "".
	''' </summary>
	Public Overridable Function ToAbap(ByVal iValuePresentationText As QDpValuePresentationText) As String
		Dim lValue As String = Value
		Dim lText As String = iValuePresentationText.AbapValue
		Dim lResult As String = ""
		If lValue = NoDisplay Then
			lResult = "6"
		ElseIf lValue = Key Then
			lResult = "2"
		ElseIf lValue = Text Then
			' "0", "1" and "2" are the ShortText, MediumText and LongText constants of
			' QDpValuePresentationText. STANDARD, Nil or any other text kind falls to the plain
			' code of each group.
			If lText = "0" Then
				lResult = "7"
			ElseIf lText = "1" Then
				lResult = "5"
			ElseIf lText = "2" Then
				lResult = "4"
			Else
				lResult = "1"
			End If
		ElseIf lValue = KeyText Then
			If lText = "0" Then
				lResult = "E"
			ElseIf lText = "1" Then
				lResult = "F"
			ElseIf lText = "2" Then
				lResult = "G"
			Else
				lResult = "0"
			End If
		ElseIf lValue = TextKey Then
			If lText = "0" Then
				lResult = "B"
			ElseIf lText = "1" Then
				lResult = "C"
			ElseIf lText = "2" Then
				lResult = "D"
			Else
				lResult = "3"
			End If
		End If
		Return lResult
	End Function

	Public Overrides Function ValuesAllowed() As QDcValue
		Dim lAllowed As QDcValue
		lAllowed = New QDcValue(pCharacteristic, QDgGlobal.DisplayClassAndMethod)
		Dim lChar As QDbCharacteristic = Nothing
		Dim lDisplayChar As QDbCharacteristic = Nothing

		Dim lDrilldown As QDbDrilldown = Nothing
		Dim lAttribute As QDbAttribute = Nothing
		Dim lMeta As QDbAttributeMeta = Nothing

		Dim lTexts As Boolean = False

		pCharacteristic.GetValues()

		' These two meta values, the same codes as NoDisplay and Key, are offered for every owner.
		' The text-based choices are added below only when texts exist.
		lAllowed.Add(pCharacteristic.Values("1"), False)
		lAllowed.Add(pCharacteristic.Values("4"), False)

		' Derive texts from referenced characteristic
		If TypeOf pOwner Is QDbDrilldown Then
			lDrilldown = CType(pOwner, QDbDrilldown)
			lChar = lDrilldown.Characteristic
			If lChar.ShortTextExist OrElse lChar.MediumTextExist OrElse lChar.LongTextExist Then lTexts = True
		ElseIf TypeOf pOwner Is QDbAttribute Then
			lAttribute = CType(pOwner, QDbAttribute)
			lMeta = lAttribute.AttributeMeta
			lDisplayChar = lAttribute.DisplayCharacteristic
			If lDisplayChar IsNot Nothing Then lDisplayChar.GetAttributes(False)
			If lMeta.ShortTextExist OrElse lMeta.MediumTextExist OrElse lMeta.LongTextExist Then lTexts = True
		End If

		' A single existing text length, whether short, medium or long, is enough to offer Text,
		' KeyText and TextKey.
		If lTexts Then
			lAllowed.Add(pCharacteristic.Values("3"), False)
			lAllowed.Add(pCharacteristic.Values("2"), False)
			lAllowed.Add(pCharacteristic.Values("5"), False)
		End If

		Return lAllowed
	End Function

	Public Overrides Function IsCheckAllowed() As Boolean
		' Checks apply only when the owner is a drilldown or an attribute.
		If Not QDgGlobal.TypeChecks.IsDrilldown(pOwner) AndAlso Not QDgGlobal.TypeChecks.IsAttribute(pOwner) Then
			Return False
		End If
		Return True
	End Function

End Class

''' <summary>
''' Text kind that goes with a value presentation. When linked to a QDpValuePresentation, it hides
''' its value while that presentation shows no text.
''' </summary>
Friend Class QDpValuePresentationText
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "ValuePresentationText"
	Public Const Standard As String = "STANDARD"
	Public Const ShortText As String = "0"
	Public Const MediumText As String = "1"
	Public Const LongText As String = "2"
	Public Const Nil As String = ""

	Protected Overrides Sub Init()
		pValuesAllowedRestricted = True
		pCharacteristic = QDmMetaBase.MetaValuePresentationText
           pDisplayText = QDgGlobal.TextPool("340", "Text kind")
	End Sub

	''' <summary>
	''' Read only by DetermineValue. It stays Nothing for the constructors that take no
	''' presentation, so no filtering happens for those.
	''' </summary>
	Private mValuePresentation As QDpValuePresentation = Nothing

	Public Sub New(ByVal iOwner As IQDNamedObject)
           MyBase.New(iOwner, cPropertyName)
       End Sub

       Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iValuePresentation As QDpValuePresentation)
           MyBase.New(iOwner, cPropertyName)
		mValuePresentation = iValuePresentation
		' Init runs after mValuePresentation is stored, so the link is already in place when Init
		' executes.
		Init()
       End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	Public Overrides Property AbapValue() As String
           Get
               Return Value
           End Get
           Set(ByVal Value As String)
               ' Picks the text kind out of the combined backend code. For example, "C" gives
               ' MediumText and "0" gives Standard. Codes without a text part, such as "6" and
               ' "2", give Nil.
               Dim lValue As String
               Select Case Value
                   Case "7", "B", "E"
                       lValue = ShortText
                   Case "5", "C", "F"
                       lValue = MediumText
                   Case "4", "D", "G"
                       lValue = LongText
                   Case "0", "1", "3"
                       lValue = Standard
                   Case Else
                       lValue = Nil
               End Select
               MyBase.Value = lValue
           End Set
       End Property

	Public Overrides Function ValuesAllowed() As QDcValue
		Dim lValuePresentationText As QDmValuePresentationText = QDmMetaBase.MetaValuePresentationText
		Dim lAllowed As QDcValue
		lAllowed = New QDcValue(lValuePresentationText, "QDpValuePresentationText::ValuesAllowed")
		Dim lChar As QDbCharacteristic = Nothing
		lValuePresentationText.GetValues()
		' STANDARD is always offered. The length-specific kinds follow only where the owner's
		' characteristic or attribute meta has that text.
		lAllowed.Add(lValuePresentationText.Values(Standard), False)

		If TypeOf pOwner Is QDbDrilldown Then
			Dim lDrilldown As QDbDrilldown = CType(pOwner, QDbDrilldown)
			lChar = lDrilldown.Characteristic
			If lChar.ShortTextExist Then
				lAllowed.Add(lValuePresentationText.Values(ShortText), False)
			End If
			If lChar.MediumTextExist Then
				lAllowed.Add(lValuePresentationText.Values(MediumText), False)
			End If
			If lChar.LongTextExist Then
				lAllowed.Add(lValuePresentationText.Values(LongText), False)
			End If
		End If
		If TypeOf pOwner Is QDbAttribute Then
			Dim lAttribute As QDbAttribute = CType(pOwner, QDbAttribute)
			If lAttribute.AttributeMeta.ShortTextExist Then
				lAllowed.Add(lValuePresentationText.Values(ShortText), False)
			End If
			If lAttribute.AttributeMeta.MediumTextExist Then
				lAllowed.Add(lValuePresentationText.Values(MediumText), False)
			End If
			If lAttribute.AttributeMeta.LongTextExist Then
				lAllowed.Add(lValuePresentationText.Values(LongText), False)
			End If
		End If

		Return lAllowed
	End Function

	''' <summary>
	''' Returns Nil while the linked presentation is NoDisplay or Key, and otherwise returns the
	''' value unchanged. The stored value itself is not altered.
	''' </summary>
	Private Function DetermineValue(ByVal iValue As Object) As Object
		If mValuePresentation Is Nothing Then Return iValue
		If mValuePresentation.Value = QDpValuePresentation.NoDisplay Then Return Nil
		If mValuePresentation.Value = QDpValuePresentation.Key Then Return Nil
		Return iValue
	End Function

	Protected Overrides Overloads Function pValueDefault() As Object
		Return DetermineValue(MyBase.pValueDefault())
	End Function

	Protected Overrides Overloads Function ValueInitial() As String
		Return DetermineValue(MyBase.ValueInitial()).ToString
	End Function

	''' <summary>
	''' Only the getter filters. For example, storing MediumText while the presentation is Key reads
	''' back as Nil, and it reads as MediumText again once the presentation changes to Text.
	''' </summary>
	Protected Overloads Overrides Property pValue() As Object
		Get
			Return DetermineValue(MyBase.pValue)
		End Get
		Set(ByVal value As Object)
			MyBase.pValue = value
		End Set
	End Property

	Public Overrides Function IsCheckAllowed() As Boolean
		' Checks apply only when the owner is a drilldown or an attribute.
		If Not QDgGlobal.TypeChecks.IsDrilldown(pOwner) AndAlso Not QDgGlobal.TypeChecks.IsAttribute(pOwner) Then
			Return False
		End If
		Return True
	End Function

End Class

Friend Class QDpVariableType
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "VariableType"
       ''' <summary>
       ''' Unlike the other enumerators in this file, Nil here is "0" rather than "".
       ''' </summary>
       Public Const Nil As String = "0"
       Public Const CharacteristicValueVariable As String = "1"
       Public Const HierarchyNodeVariable As String = "2"
       Public Const TextVariable As String = "3"
       Public Const FormulaVariable As String = "4"
       Public Const HierarchyVariable As String = "5"
       ' Planning kinds named by the dimension sign and entry type; codes apart from the ones above.
       Public Const InputControl As String = "6"
       Public Const PlanningFunctionParam As String = "7"

	Protected Overrides Sub Init()
           pValuesAllowedRestricted = True
           pCharacteristic = QDmMetaBase.MetaVariableType
           pDisplayText = QDgGlobal.TextPool("ZXM", "Variable Type")
	End Sub

       Public Sub New(ByVal iOwner As IQDNamedObject)
           MyBase.New(iOwner, cPropertyName)
       End Sub

	Protected Overrides Function ValueInitial() As String
		Return Nil
	End Function

       Public Overrides Function ValuesAllowed() As QDcValue
           Dim lVariableType As QDmVariableType = QDmMetaBase.MetaVariableType
           Dim lAllowed As QDcValue = New QDcValue(lVariableType, QDgGlobal.DisplayClassAndMethod)
		Dim lVariable As QDbVariable = Nothing

		lVariableType.GetValues()
           ' An owner that is not a QDbVariable gets an empty collection.
           If TypeOf pOwner Is QDbVariable Then
               lVariable = CType(pOwner, QDbVariable)
               If lVariable.OriginalCharacteristic IsNot Nothing Then
				' The characteristic the variable refers to narrows the choice: a formula allows
				' only FormulaVariable, a text allows only TextVariable, and anything else allows
				' the characteristic value and two hierarchy kinds.
				If TypeOf lVariable.OriginalCharacteristic Is QDmFormula Then
					lAllowed.Add(lVariableType.Values(QDpVariableType.FormulaVariable), False)
                   ElseIf TypeOf lVariable.OriginalCharacteristic Is QDmText Then
                       lAllowed.Add(lVariableType.Values(QDpVariableType.TextVariable), False)
                   Else
					lAllowed.Add(lVariableType.Values(QDpVariableType.CharacteristicValueVariable), False)
                       lAllowed.Add(lVariableType.Values(QDpVariableType.HierarchyVariable), False)
                       lAllowed.Add(lVariableType.Values(QDpVariableType.HierarchyNodeVariable), False)
                   End If
               Else
				' With no referenced characteristic, every meta value is offered.
				lAllowed.AddRange(lVariableType.Values, False)
               End If
           End If

           Return lAllowed
       End Function

   End Class

Friend Class QDpVisualizationLevel
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "VisualizationLevel"
	Public Const Simple As String = "01"
	Public Const Normal As String = "02"
	Public Const Detail As String = "03"

	Protected Overrides Sub Init()
		' Not restricted, unlike the value presentation classes in this file.
		pValuesAllowedRestricted = False
		pCharacteristic = QDmMetaBase.MetaVisualizationLevel
		pDisplayText = QDgGlobal.TextPool("ZUA", "Visualization level")
	End Sub
	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub
	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	Public Overrides Function IsCheckAllowed() As Boolean
		' Checks apply only to drilldown owners.
		Return QDgGlobal.TypeChecks.IsDrilldown(pOwner)
	End Function

End Class

Friend Class QDpZeroPresentation
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "ZeroPresentation"
	Public Const Nil As String = ""
	Public Const WithUnit As String = "0"
	Public Const WithoutUnit As String = "1"
	Public Const AsSpace As String = "2"
	Public Const AsString As String = "3"
	''' <summary>
	''' [Default] is the same code as WithUnit.
	''' </summary>
	Public Const [Default] As String = "0"

	Protected Overrides Sub Init()
		pValuesAllowedRestricted = False
		pCharacteristic = QDmMetaBase.MetaZeroPresentation
           pDisplayText = QDgGlobal.TextPool("293", "Present zeros")
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub
	Public Overrides Property AbapValue() As String
		Get
			Return Value
		End Get
		Set(ByVal Value As String)
               ' A value that normalizes to Nil is replaced by [Default] "0" through the base
               ' setter. Any other value is assigned through Value as given.
               If QDgGlobal.Normalize(Value) = Nil Then
                   MyBase.AbapValue = [Default]
               Else
                   Me.Value = Value
               End If
		End Set
	End Property
	Public Overrides Function IsCheckAllowed() As Boolean
		' Checks apply only when the owner is a query.
		Return TypeOf pOwner Is QDbQuery
	End Function

End Class

Friend Class QDpZeroSuppression
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "ZeroSuppression"
	Public Const None As String = "0"
	Public Const Active As String = "1"
	Public Const ActiveAllValues As String = "2"

	Protected Overrides Sub Init()
		pValuesAllowedRestricted = False
		pCharacteristic = QDmMetaBase.MetaZeroSuppression
           pDisplayText = QDgGlobal.TextPool("288", "Zero suppression")
	End Sub

       Public Sub New(ByVal iOwner As IQDNamedObject)
           MyBase.New(iOwner, cPropertyName)
       End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
		MyBase.New(iOwner, iPropertyName)
	End Sub

	Public Overrides Property AbapValue() As String
		Get
			Return Value
		End Get
		Set(ByVal Value As String)

			Dim lValue As String
			' The backend code also encodes the affected area, which QDpZeroSuppressionUsage
			' reads. For example, "6" gives Active here and Rows there, and an unlisted code gives
			' None.
			Select Case Value
				Case "0", ""
					lValue = None
				Case "1", "3", "4"
					lValue = ActiveAllValues
				Case "2", "5", "6", "7", "8", "X"
					lValue = Active
				Case Else
					lValue = None
			End Select
               MyBase.Value = lValue
		End Set
	End Property

	''' <summary>
	''' Rebuilds the combined code from this suppression and the given usage. For example, Active
	''' with Cols gives "2", and reading "2" back gives Active and Cols again.
	''' </summary>
	Public Overridable Function ToAbap(ByVal iZeroSuppressionUsage As QDpZeroSuppressionUsage) As String
		Dim lValue As String = Value
		Dim lUsage As String = iZeroSuppressionUsage.AbapValue
		Dim lResult As String = ""
		Select Case lUsage
			' A Nil usage is handled like Rows ("0").
			Case "0", ""
				' "0", "1" and "2" are None, Active and ActiveAllValues. None gives "" for every
				' usage listed here.
				If lValue = "0" Then
					lResult = ""
				ElseIf lValue = "1" Then
					lResult = "6"
				ElseIf lValue = "2" Then
					lResult = "3"
				End If
			Case "1"
				If lValue = "0" Then
					lResult = ""
				ElseIf lValue = "1" Then
					lResult = "2"
				ElseIf lValue = "2" Then
					lResult = "1"
				End If
			Case "2"
				If lValue = "0" Then
					lResult = ""
				ElseIf lValue = "1" Then
					lResult = "X"
				ElseIf lValue = "2" Then
					lResult = "4"
				End If
		End Select
		' An unlisted usage or suppression value leaves the result "".
		Return lResult
	End Function


	Public Overrides Function IsCheckAllowed() As Boolean
		Return TypeOf pOwner Is QDbQuery
	End Function

End Class

Friend Class QDpZeroSuppressionUsage
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "ZeroSuppressionUsage"
	Public Const Nil As String = ""
	Public Const Rows As String = "0"
	Public Const Cols As String = "1"
	Public Const RowsAndCols As String = "2"

	Protected Overrides Sub Init()
		pValuesAllowedRestricted = False
           pCharacteristic = QDmMetaBase.MetaZeroSuppressionUsage
           pDisplayText = QDgGlobal.TextPool("289", "Affects")
	End Sub
	Public Sub New(ByVal iOwner As IQDNamedObject)
           MyBase.New(iOwner, cPropertyName)
       End Sub
	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
           MyBase.New(iOwner, iPropertyName)
       End Sub
	Public Overrides Property AbapValue() As String
		Get
			Return Value
		End Get
		Set(ByVal Value As String)
			Dim lValue As String
			' Splits out the affected area from the combined code. For example, "8" and "X" both
			' give RowsAndCols ("2"), and "0" gives Nil.
			Select Case Value
				Case "0"
					lValue = Nil
				Case "1", "2"
					lValue = "1"
				Case "3"
					lValue = "0"
				Case "4", "5"
					lValue = "2"
				Case "6"
					lValue = "0"
				Case "7", "8", "X"
					lValue = "2"
				Case Else
					lValue = Nil
			End Select
               MyBase.Value = lValue
           End Set
	End Property

	''' <summary>
	''' This takes the designer value of the suppression. None always gives "0". With Active
	''' ("1"), Rows gives "6", Cols "2" and RowsAndCols "8". With ActiveAllValues ("2"), they
	''' give "3", "1" and "4". An unknown suppression gives "".
	''' </summary>
	Public Overridable Function ToAbap(ByVal iZeroSuppression As QDpZeroSuppression) As String
		' Produces the same codes as QDpZeroSuppression.ToAbap except for two cases: None gives
		' "0" instead of "", and Active with RowsAndCols gives "8" instead of "X". Both results
		' read back to the same designer values.
		Dim lValue As String = Value
		Dim lSuppression As String = iZeroSuppression.AbapValue
		Dim lResult As String = ""
		Select Case lSuppression
			Case "0"
				lResult = "0"
			Case "2"
				If lValue = "0" Then
					lResult = "3"
				ElseIf lValue = "1" Then
					lResult = "1"
				ElseIf lValue = "2" Then
					lResult = "4"
				End If
			' A Nil usage under an active suppression matches no branch and gives "".
			Case "1"
				If lValue = "0" Then
					lResult = "6"
				ElseIf lValue = "1" Then
					lResult = "2"
				ElseIf lValue = "2" Then
					lResult = "8"
				End If
		End Select
		Return lResult
	End Function
	Public Overrides Function IsCheckAllowed() As Boolean
		' Checks apply only when the owner is a query.
		Return TypeOf pOwner Is QDbQuery
	End Function

End Class
