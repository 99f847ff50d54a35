' An enumerated property that holds a condition operator as a two-letter code. It is backed by the
' operator metadata but does not restrict input to it. The codes fall into two groups: comparisons
' (EQ, NE, LT, GT, LE, GE, BT, NB) and rankings (TC, BC, TP, BP, TS, BS). The condition-type
' property uses this grouping to decide which types a condition allows.
Option Explicit On 
Option Strict On

Friend Class QDpConditionOperator
	Inherits QDpEnumeratorBase
	
	Const cPropertyName As String = "ConditionOperator"
	
	Public Const Nil As String = ""
	Public Const EqualTo As String = "EQ"
	Public Const NotEqualTo As String = "NE"
	Public Const Less As String = "LT"
	Public Const Greater As String = "GT"
	Public Const LessEqual As String = "LE"
	Public Const GreaterEqual As String = "GE"
	Public Const Between As String = "BT"
	Public Const NotBetween As String = "NB"
	Public Const TopN As String = "TC"
	Public Const BottomN As String = "BC"
	Public Const TopPercent As String = "TP"
	Public Const BottomPercent As String = "BP"
	Public Const TopSum As String = "TS"
	Public Const BottomSum As String = "BS"	
	
	Protected Overrides Sub Init ()
		Me.pValuesAllowedRestricted = False
		Me.pCharacteristic = QDmMetaBase.MetaOperator
		Me.pDisplayText = QDgGlobal.TextPool ("502", "Operator")
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)
	End Sub
End Class
