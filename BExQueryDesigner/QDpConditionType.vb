' An enumerated property that holds the condition type: "0" for ranking, "1" for threshold and "2"
' for both. Its allowed values are restricted to a list derived from the owning condition's
' operators.
Option Explicit On 
Option Strict On

Friend Class QDpConditionType
    Inherits QDpEnumeratorBase
	
	Const cPropertyName As String = "ConditionType"
	
	Public Const Nil As String = ""
	Public Const Ranking As String = "0"
	Public Const Threshold As String = "1"
	Public Const Both As String = "2"
	
	Protected Overrides Sub Init ()
		Me.pValuesAllowedRestricted = True
		Me.pCharacteristic = QDmMetaBase.MetaConditionType
		Me.pDisplayText = QDgGlobal.TextPool ("501", "Type of condition")
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)
	End Sub
		
	''' <summary>
	''' For a condition owner, the operators on its lines are sorted into a ranking group (top or
	''' bottom N, percent, sum) and a threshold group (comparisons and ranges), and the allowed
	''' types are narrowed to fit the groups found. Any other owner gets an empty list.
	''' </summary>
	Public Overrides Function ValuesAllowed() As QDcValue
		Dim lMetaCondition As QDmConditionType
		Dim rValuesAllowed As QDcValue
		
		lMetaCondition = QDmMetaBase.MetaConditionType
		rValuesAllowed = New QDcValue (lMetaCondition, "QDpValuePresentationText::ValuesAllowed")
		
		' Loads the metadata so the item lookups by code below succeed.
		lMetaCondition.GetValues (False)
		
		If TypeOf pOwner Is QDbCondition Then
			Dim lCondition As QDbCondition = DirectCast(pOwner, QDbCondition)
			Dim lConditionline As QDbConditionLine = Nothing
			Dim lHasRankingConditions As Boolean = False	'one of "Rank by"
			Dim lHasThresholdConditions As Boolean = False	'one of Comparisons
			' An unrecognized or empty operator code sets neither flag.
			For Each lConditionline In lCondition.ConditionLines
				Select Case lConditionline.Operator.Value
					Case "BT"		'Between
						lHasThresholdConditions = True
					Case "BC"		'Bottom
						lHasRankingConditions = True
					Case "BP"		'Bottom %
						lHasRankingConditions = True
					Case "BS"		'Bottom sum
						lHasRankingConditions = True
					Case "EQ"		'Equal to
						lHasThresholdConditions = True
					Case "GT"		'Greater than
						lHasThresholdConditions = True
					Case "GE"		'Greater equal
						lHasThresholdConditions = True
					Case "LT"		'Less than
						lHasThresholdConditions = True
					Case "LE"		'Less eqal
						lHasThresholdConditions = True
					Case "NB"		'Not between
						lHasThresholdConditions = True
					Case "NE"		'Not eqal
						lHasThresholdConditions = True
					Case "TC"		'Top
						lHasRankingConditions = True
					Case "TP"		'Top %
						lHasRankingConditions = True
					Case "TS"		'Top sum
						lHasRankingConditions = True
				End Select
			Next			

			' If both kinds are present, only "2" is left. Only threshold lines give "1" and "2";
			' only ranking lines give "0" and "2"; no classified line gives all three. Example:
			' lines with GT and TC set both flags, so only "2" is offered.
			If lHasThresholdConditions And lHasRankingConditions Then
				rValuesAllowed.Add (lMetaCondition.Values.Item ("2"))
			Else
				If lHasThresholdConditions Then
					rValuesAllowed.Add (lMetaCondition.Values.Item ("1"))
					rValuesAllowed.Add (lMetaCondition.Values.Item ("2"))
				Else
					If lHasRankingConditions Then
						rValuesAllowed.Add (lMetaCondition.Values.Item ("0"))
						rValuesAllowed.Add (lMetaCondition.Values.Item ("2"))
					Else
						rValuesAllowed.Add (lMetaCondition.Values.Item ("0"))
						rValuesAllowed.Add (lMetaCondition.Values.Item ("1"))
						rValuesAllowed.Add (lMetaCondition.Values.Item ("2"))
					End If
				End If
			End If
		End If
		
		Return rValuesAllowed
	End Function	
End Class
