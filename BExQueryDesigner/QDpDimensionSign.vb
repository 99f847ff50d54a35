Option Explicit On
Option Strict On

''' <summary>
''' Dimension sign of a variable. Which signs are allowed depends on the owning variable's type
''' and on the processing type passed to the constructor.
''' </summary>
Friend Class QDpDimensionSign
	Inherits QDpEnumeratorBase
	Private Const cPropertyName As String = "DimensionSign"

	Public Const Nil As String = ""
	Public Const Number As String = "F"
	Public Const Amount As String = "W"
	Public Const Quantity As String = "M"
	Public Const Price As String = "P"
	Public Const Ratio As String = "Q"
	Public Const [Date] As String = "D"
	Public Const Time As String = "T"		'Bug 126886 - TIMS must support KF with TIMS UoM.
	'Storage place for a processing type
	Private mProcessingType As QDpProcessingType = Nothing

	''' <summary>Initialization of display pool text, characteristic and default values</summary>
	Protected Overrides Sub Init()
		' Restricted: only the subset that ValuesAllowed builds below is offered.
		pValuesAllowedRestricted = True
		pCharacteristic = QDmMetaBase.MetaDimensionSign
		pDisplayText = QDgGlobal.TextPool("071", "Dimensions")						' Dimension
	End Sub

	Public Sub New(ByVal iOwner As IQDNamedObject)
		MyBase.New(iOwner, cPropertyName)
	End Sub

	'Set owner and processing type, owner must be introduced to make it generallly workable
	Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iProcessingType As QDpProcessingType)
		MyBase.New(iOwner, cPropertyName)
		' Only this constructor sets a processing type. Without one, input-control variables
		' get an empty value list.
		mProcessingType = iProcessingType
	End Sub

	''' <summary>Initial value for characteristic</summary>
	''' <returns>Initial return value</returns>
	''' <remarks>Dependencies: VariableType.</remarks>
	Protected Overrides Function ValueInitial() As String
		Dim eVar As QDbVariable = Nothing

		If TypeOf pOwner Is QDbVariable Then
			eVar = CType(pOwner, QDbVariable)
			' Planning function parameters start as Number. Every other owner starts as Nil.
			If eVar.VariableType.Value = QDpVariableType.PlanningFunctionParam Then Return QDpDimensionSign.Number
		End If
		Return QDpDimensionSign.Nil
	End Function

	'''<summary>List of values allowed. Takes the input control variable type and processing type and subset the values accordingly.</summary>
	'''<returns>List of values</returns>
	'''<remarks> Bug 481468-replace with value does not work for date time.  Bug 503439-support prompt emulation as an input control. </remarks>
	Public Overrides Function ValuesAllowed() As QDcValue
		' Owners that are not variables, and variables that are not input controls, get an
		' empty list.
		Dim eChar As QDmDimensionSign = QDmMetaBase.MetaDimensionSign
		Dim eValue As QDcValue = New QDcValue(eChar, QDgGlobal.DisplayClassAndMethod)
		Dim eVar As QDbVariable = Nothing

		If TypeOf pOwner Is QDbVariable Then
			eVar = CType(pOwner, QDbVariable)
			' Metadata values are loaded before eChar.Values is indexed by key below.
			eChar.GetValues(False)

			If eVar.VariableType.Value = QDpVariableType.InputControl AndAlso Not mProcessingType Is Nothing Then
				If mProcessingType.Value = QDpProcessingType.EntryType Or mProcessingType.Value = QDpProcessingType.SingleValueList Then
					eValue.Add(eChar.Values(QDpDimensionSign.Amount), False)
					eValue.Add(eChar.Values(QDpDimensionSign.Quantity), False)
					eValue.Add(eChar.Values(QDpDimensionSign.Price), False)
					eValue.Add(eChar.Values(QDpDimensionSign.Number), False)
					' Date and Time are offered only for EntryType, and only when ReplaceWith
					' is Date_Time. SingleValueList never offers them.
					If mProcessingType.Value = QDpProcessingType.EntryType Then
						If eVar.ReplaceWith.Value = QDpReplaceWith.Date_Time Then
							eValue.Add(eChar.Values(QDpDimensionSign.[Date]), False)
							eValue.Add(eChar.Values(QDpDimensionSign.Time), False)
						End If
					End If
				ElseIf mProcessingType.Value = QDpProcessingType.OptionalList Or mProcessingType.Value = QDpProcessingType.OptionalSingleValue Then
					' Optional lists and optional single values always offer all six signs.
					eValue.Add(eChar.Values(QDpDimensionSign.Amount), False)
					eValue.Add(eChar.Values(QDpDimensionSign.Quantity), False)
					eValue.Add(eChar.Values(QDpDimensionSign.Price), False)
					eValue.Add(eChar.Values(QDpDimensionSign.Number), False)
					eValue.Add(eChar.Values(QDpDimensionSign.[Date]), False)
					eValue.Add(eChar.Values(QDpDimensionSign.Time), False)
				End If
			End If
		End If

		Return eValue
	End Function
End Class
