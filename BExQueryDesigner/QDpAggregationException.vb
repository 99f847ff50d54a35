' An enumerated property that holds an exception-aggregation code. Its allowed values come from
' the exception-aggregation metadata, but input is not restricted to that list. The public
' constants name the three-letter codes it stores, and Value exposes the stored object as a
' string. The check applies only when the owner is a structure-member formula, a cell formula, or
' a restricted or calculated key figure. A reference-characteristic property can be attached
' through the second constructor.
Option Explicit On 
Option Strict On

Imports System.ComponentModel

Friend Class QDpAggregationException
	Inherits QDpEnumeratorBase
	
	Const cPropertyName As String = "AggregationException"
	
	''' <summary>
	''' Set only by the constructor that takes a reference property; the other two constructors
	''' leave it Nothing.
	''' </summary>
	Public mAggregationReference As QDpAggregationReference
	
	''' <summary>
	''' An empty string means no exception aggregation is set.
	''' </summary>
	Public Const Nil As String = ""
	Public Const Summation As String = "SUM"
	Public Const Maximum As String = "MAX"
	Public Const Minimum As String = "MIN"
	Public Const ExceptionMoreRecords As String = "NO1"
	Public Const ExceptionMoreValues As String = "NO2"
	Public Const ExceptionMoreNonZeros As String = "NOP"
	Public Const Average As String = "AVG"
	Public Const AverageAllNonZeros As String = "AV0"
	Public Const AverageWeightedCalendarDays As String = "AV1"
	Public Const AverageWeightedWorkingDays As String = "AV2"
	Public Const Count As String = "CNT"
	Public Const CountNonZeros As String = "CN0"
	Public Const FirstValue As String = "FIR"
	Public Const LastValue As String = "LAS"
	Public Const StandardDeviation As String = "STD"
	Public Const Variance As String = "VAR"
	
	Public Const NoAggrHier As String = "NHA"
	Public Const NoAggrNodesHier As String = "NGA"
	
	Protected Overrides Sub Init ()
		' False leaves input open beyond the metadata values.
		Me.pValuesAllowedRestricted = False
		Me.pCharacteristic = QDmMetaBase.MetaAggregationException
		Me.pDisplayText = QDgGlobal.TextPool ("407", "Exception Aggregation")
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject)
		MyBase.New (iOwner, cPropertyName)
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iAggregationReference As QDpAggregationReference)
		MyBase.New (iOwner, cPropertyName)
		Me.mAggregationReference = iAggregationReference
	End Sub
	
	Public Sub New (iOwner As IQDNamedObject, iPropertyName As String)
		MyBase.New (iOwner, iPropertyName)
	End Sub
	
	''' <summary>
	''' Hidden from designer serialization; reads and writes go through pValue, and reads are
	''' converted with CStr.
	''' </summary>
	<Description("Sets or gets the value of the control"), _
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Value() As String
		Get
			Return CStr (Me.pValue)
		End Get
		Set
			Me.pValue = value
		End Set
	End Property
	
	Protected Overrides Property pValue() As Object
		Get
			Return MyBase.pValue
		End Get
		Set (iValue As Object)
			MyBase.pValue = iValue
		End Set
	End Property
	
	Public Overrides Function IsCheckAllowed () As Boolean
		' The check is refused only when all four tests fail; any one matching owner kind allows
		' it.
		If Not TypeOf pOwner Is QDbStructureMemberFormula AndAlso _
			Not TypeOf pOwner Is QDbCellFormula AndAlso _
			Not QDgGlobal.TypeChecks.IsRestrictedKeyfigure (pOwner) AndAlso _
			Not QDgGlobal.TypeChecks.IsCalculatedKeyfigure (pOwner)
			Return False
		End If
		Return True
	End Function
End Class
