' Holds the settings of one data cell, identified by a pair of structure member ids, and sends
' commands that change them. CreateFromDeSer decodes the code strings of a deserialized record
' into enum values and integers, which the read-only properties expose. SetListCalculation,
' SetValueProperties and Sort each build a BExParameter command, check server state through the
' Cells, Request, DataProvider and Application chain, and hand the command to Application.Process.
' These methods never update the local fields or the stored record, so the properties and
' Serialize keep reflecting the record last loaded.
Option Explicit On 
Option Strict On

Public NotInheritable Class BExCell

#Region "Enumerations"

	Public Enum BExDirectionForCalculation
		Columns = 0
		Rows = 1
		Both = 2
        BExColumn = Columns
        BExLine = Rows
        ''' <summary>
        ''' With no explicit value, BExUseDefault takes the previous member plus one: BExLine is 1,
        ''' so BExUseDefault is 2, the same value as Both, and ConvertAxis sends it as "0".
        ''' </summary>
        BExUseDefault
	End Enum

       ''' <summary>
       ''' The BEx-prefixed members are aliases with the same numeric values as the plain names, so
       ''' either spelling compares equal.
       ''' </summary>
       Public Enum BExPerCentLevel
           NormResult = 1
           NormOverallResult = 2
           NormQueryResult = 3
           RankedList = 4
           RankedListOlympic = 5
           Maximum = 6
           Minimum = 7
           Count = 8
           CountNonZero = 9
           Average = 10
           AverageNonZero = 11
           SuppressValues = 12
           Undefined = 13
        BExAverage = Average
        BExAverageNonZero = AverageNonZero
        BExCount = Count
        BExCountNonZero = CountNonZero
        BExMaximum = Maximum
        BExMinimum = Minimum
        BExNormOverallResult = NormOverallResult
        BExNormQueryResult = NormQueryResult
        BExNormResult = NormResult
        BExRankedList = RankedList
        BExRankedListOlympic = RankedListOlympic
        BExSuppressValue = SuppressValues
        BExUndefined = Undefined
       End Enum

	''' <summary>
	''' Each numeric value equals its two-digit server code, e.g. Variance is 9 and travels as "09",
	''' and SuppressResult is 10 and travels as "10".
	''' </summary>
	Public Enum BExLocalAggregation
		Undefined = 0
		Summation = 1
		Maximum = 2
		Minimum = 3
		Count = 4
		CountNonZero = 5
		Average = 6
		AverageNonZero = 7
		StandardDeviation = 8
		Variance = 9
		SuppressResult = 10
		FirstValue = 11
		LastValue = 12
		SummationOfRoundedValues = 13
        BExAverage = Average
        BExAverageNonZero = AverageNonZero
        BExCount = Count
        BExCountNonZero = CountNonZero
        BExFirstValue = FirstValue
        BExLastValue = LastValue
        BExMaximum = Maximum
        BExMinimum = Minimum
        BExStandardDeviation = StandardDeviation
        BExSummation = Summation
        BExSummationOfRoundedValues = SummationOfRoundedValues
        BExSuppressResult = SuppressResult
        BExUndefined = Undefined
        BExVariance = Variance
	End Enum
	Public Enum BExSortDirection

		Ascending = 1
		Descending = 2
		Hierarchy = 3
		Unknown = 4
	End Enum

	Public Enum BExSortType

		Key = 1
		Text = 2
		Value = 3
		Hierarchy = 4
		Selection = 5
		Slicer = 6
		Unknown = 7
	End Enum
#End Region


#Region "Variables"

	Private pCells As BExCells

	Private pDirectionForCalculation As BExDirectionForCalculation

	''' <summary>
	''' The raw record from the last CreateFromDeSer, returned unchanged by Serialize; it is Nothing
	''' until CreateFromDeSer has run.
	''' </summary>
	Private pCell As BExDeSer_Cel

	Private pCUMUL As Boolean

	Private pEltUId1 As String

	Private pEltUId2 As String

	Private pEMPHASIS As Boolean

	''' <summary>
	''' Stays 0 when the record's FLAT_POSIT is Nothing or empty; the same holds for pFLAT_S_POSIT.
	''' </summary>
	Private pFLAT_POSIT As Integer

	Private pFLAT_S_POSIT As Integer

	Private pFLAT_S_DIR As BExSortDirection

	Private pFLAT_S_TYP As BExSortType

	Private pLAGGR As BExLocalAggregation

	''' <summary>
	''' -1 marks a record with no precision; pNUM_SCALE uses the same marker. SetValueProperties
	''' omits a negative value, so passing -1 back leaves the server setting out of the command.
	''' </summary>
	Private pNUM_PREC As Integer

	Private pNUM_SCALE As Integer

	Private pNSUBR As Boolean

	Private pPLEVEL As BExPerCentLevel
#End Region

#Region "Properties"
	Public ReadOnly Property ApplyToResults() As Boolean
		Get
			Return pNSUBR
		End Get
	End Property

	Public ReadOnly Property Cells() As BExCells
		Get
			Return pCells
		End Get
	End Property

	Public ReadOnly Property Cumulate() As Boolean
		Get
			Return pCUMUL
		End Get
	End Property
	' <summary>
	'     Returns the axis used for the calculation
	' </summary>
	' <value>BExDirectionForCalculation</value>
	Public ReadOnly Property DirectionForCalculation() As BExDirectionForCalculation
		Get
			Return pDirectionForCalculation
		End Get
	End Property

	Public ReadOnly Property Emphasis() As Boolean
		Get
			Return pEMPHASIS
		End Get
	End Property


       ''' <summary>
       ''' Returns the flat position of the cell in the cube
       ''' </summary>
       ''' <value>Integer</value>
       Public ReadOnly Property FlatPosition() As Integer
           Get
               Return pFLAT_POSIT
           End Get
       End Property

       ''' <summary>
       ''' flaten Sort Direction for local sorting
       ''' </summary>
       ''' <value>BExSortDirection</value>
       Public ReadOnly Property FlatSortDirection() As BExSortDirection
           Get
               Return pFLAT_S_DIR
           End Get
       End Property

       ''' <summary>
       ''' Returns the flaten sort position for local sorting
       ''' </summary>
       ''' <value>Integer</value>
       Public ReadOnly Property FlatSortPosition() As Integer
           Get
               Return pFLAT_S_POSIT
           End Get
       End Property

       ''' <summary>
       ''' Returns the flaten sort type for local sorting
       ''' </summary>
       ''' <value>BExSortType</value>
       Public ReadOnly Property FlatSortType() As BExSortType
           Get
               Return pFLAT_S_TYP
           End Get
       End Property


	Public ReadOnly Property LocalAggregation() As BExLocalAggregation
		Get
			Return pLAGGR
		End Get
	End Property

	Public ReadOnly Property Member1() As String
		Get
			Return pEltUId1
		End Get
	End Property

	Public ReadOnly Property Member2() As String
		Get
			Return pEltUId2
		End Get
	End Property

	Public ReadOnly Property PerCentLevel() As BExPerCentLevel
		Get
			Return pPLEVEL
		End Get
	End Property

	Public ReadOnly Property Precision() As Integer
		Get
			Return pNUM_PREC

		End Get
	End Property

	Public ReadOnly Property ScalingFactor() As Integer
		Get
			Return pNUM_SCALE
		End Get
	End Property

#End Region
	Friend Sub New(ByVal iCells As BExCells)
		MyBase.New()
		pCells = iCells

	End Sub
	''' <summary>
	''' The string codes run opposite to the enum values: Columns (0) becomes "2" and Both (2)
	''' becomes "0". A value outside 0 to 2 matches no case and the function returns Nothing.
	''' </summary>
	Private Shared Function ConvertAxis(ByVal iAxis As BExDirectionForCalculation) As String
		Select Case iAxis
			Case BExDirectionForCalculation.Both
				Return "0" 'const sKey_DIR_BOTH = "0";
			Case BExDirectionForCalculation.Columns
				Return "2" 'const sKey_DIR_COLUMN = "2";
			Case BExDirectionForCalculation.Rows
				Return "1" 'const sKey_DIR_ROW = "1";
		End Select
	End Function

	''' <summary>
	''' The inverse of the LAGGR decoding in CreateFromDeSer; a value outside 0 to 13 returns an
	''' empty string.
	''' </summary>
	Private Shared Function ConvertResultCalculation(ByVal iLocalAggregation As BExLocalAggregation) As String
		Select Case iLocalAggregation
			Case BExLocalAggregation.Average
				Return "06" 'const sKey_LAGGR_AVG = "06";
			Case BExLocalAggregation.AverageNonZero
				Return "07" 'const sKey_LAGGR_AVG_NONZERO = "07";
			Case BExLocalAggregation.Count
				Return "04" 'const sKey_LAGGR_COUNT = "04";
			Case BExLocalAggregation.CountNonZero
				Return "05" 'const sKey_LAGGR_COUNT_NON_ZERO = "05";
			Case BExLocalAggregation.FirstValue
				Return "11" 'const sKey_LAGGR_FIRST_VALUE = "11";
			Case BExLocalAggregation.LastValue
				Return "12" 'const sKey_LAGGR_LAST_VALUE = "12";
			Case BExLocalAggregation.Maximum
				Return "02" 'const sKey_LAGGR_MAX = "02";
			Case BExLocalAggregation.Minimum
				Return "03" 'const sKey_LAGGR_MIN = "03";
			Case BExLocalAggregation.StandardDeviation
				Return "08" 'const sKey_LAGGR_STD_DEV = "08";
			Case BExLocalAggregation.Summation
				Return "01" 'const sKey_LAGGR_SUM = "01";
			Case BExLocalAggregation.SummationOfRoundedValues
				Return "13" 'const sKey_LAGGR_SUM_OF_ROUNDED = "13";
			Case BExLocalAggregation.SuppressResult
				Return "10" 'const sKey_LAGGR_SUPPRESS = "10";
			Case BExLocalAggregation.Undefined
				Return "00" 'const sKey_LAGGR_NONE = "00";
			Case BExLocalAggregation.Variance
				Return "09" 'const sKey_LAGGR_VAR = "09";
			Case Else
				Return ""
		End Select
	End Function
	''' <summary>
	''' The inverse of the PLEVEL decoding in CreateFromDeSer. Undefined and any unlisted value both
	''' map to an empty string, which CreateFromDeSer reads back as Undefined.
	''' </summary>
	Private Shared Function ConvertValueCalculation(ByVal iPercentLevel As BExPerCentLevel) As String
		Select Case iPercentLevel
			Case BExPerCentLevel.Average
				Return "6" 'const sKey_VAL_CALC_AVERAGE = "6";
			Case BExPerCentLevel.AverageNonZero
				Return "7" 'const sKey_VAL_CALC_AVERAGE_T = "7";
			Case BExPerCentLevel.Count
				Return "4" 'const sKey_VAL_CALC_COUNT = "4";
			Case BExPerCentLevel.CountNonZero
				Return "5" 'const sKey_VAL_CALC_COUNTT = "5";
			Case BExPerCentLevel.Maximum
				Return "2" 'const sKey_VAL_CALC_MAX = "2";
			Case BExPerCentLevel.Minimum
				Return "3" 'const sKey_VAL_CALC_MIN = "3";
			Case BExPerCentLevel.NormOverallResult
				Return "G"
			Case BExPerCentLevel.NormQueryResult
				Return "R" 'const sKey_VAL_CALC_Q_NORM = "R";
			Case BExPerCentLevel.NormResult
				Return "C"
			Case BExPerCentLevel.RankedList
				Return "S" 'const sKey_VAL_CALC_RANKED_LIST = "S";
			Case BExPerCentLevel.RankedListOlympic
				Return "O" 'const sKey_VAL_CALC_OLYMPIC_RANKED_LIST = "O";
			Case BExPerCentLevel.SuppressValues
				Return "0" 'const sKey_VAL_CALC_DO_NOT = "0";
			Case BExPerCentLevel.Undefined
				Return ""
			Case Else
				Return ""
		End Select

	End Function
	''' <summary>
	''' Copies and decodes every field of iCel. Each code set has its own rule for unknown input:
	''' PLEVEL and LAGGR report an error, the sort fields fall back to Unknown, and NSUBR leaves its
	''' two fields untouched.
	''' </summary>
	Friend Sub CreateFromDeSer(ByVal iCel As BExDeSer_Cel, ByVal iCon() As BExDeSer_Con, ByVal iFac() As BExDeSer_Fac)
		pCell = iCel

		pEltUId1 = iCel.ELTUID1
		pEltUId2 = iCel.ELTUID2
		' An empty string becomes the -1 marker; any other text goes through Integer.Parse, which
		' throws on non-numeric text, so "3" gives 3 and "abc" fails.
		If iCel.NUM_SCALE = "" Then
			pNUM_SCALE = -1
		Else
			pNUM_SCALE = Integer.Parse(iCel.NUM_SCALE)
		End If
		If iCel.NUM_PREC = "" Then
			pNUM_PREC = -1
		Else
			pNUM_PREC = Integer.Parse(iCel.NUM_PREC)
		End If

		' Only "X" counts as true; empty or any other text gives False. CUMUL below follows the
		' same rule.
		If iCel.EMPHASIS = "X" Then
			pEMPHASIS = True
		Else
			pEMPHASIS = False
		End If
		' Single-character codes, e.g. "S" gives RankedList and "" gives Undefined. An unlisted
		' code is passed to BExXMessage.RaiseXMessage, and pPLEVEL is not set by that branch.
		Select Case iCel.PLEVEL
			Case "C"
				pPLEVEL = BExPerCentLevel.NormResult
			Case "G"
				pPLEVEL = BExPerCentLevel.NormOverallResult
			Case "R"
				pPLEVEL = BExPerCentLevel.NormQueryResult
			Case "S"
				pPLEVEL = BExPerCentLevel.RankedList
			Case "O"
				pPLEVEL = BExPerCentLevel.RankedListOlympic
			Case "2"
				pPLEVEL = BExPerCentLevel.Maximum
			Case "3"
				pPLEVEL = BExPerCentLevel.Minimum
			Case "4"
				pPLEVEL = BExPerCentLevel.Count
			Case "5"
				pPLEVEL = BExPerCentLevel.CountNonZero
			Case "6"
				pPLEVEL = BExPerCentLevel.Average
			Case "7"
				pPLEVEL = BExPerCentLevel.AverageNonZero
			Case "0"
				pPLEVEL = BExPerCentLevel.SuppressValues
			Case ""
				pPLEVEL = BExPerCentLevel.Undefined
			Case Else
				BExXMessage.RaiseXMessage(New Exception("Invalid Percentage Level"))
		End Select

		If iCel.CUMUL = "X" Then
			pCUMUL = True
		Else
			pCUMUL = False
		End If
		' Unlike PLEVEL, an empty LAGGR has no case of its own and reaches the error branch; "00"
		' is the code for Undefined.
		Select Case iCel.LAGGR
			Case "00"
				pLAGGR = BExLocalAggregation.Undefined
			Case "01"
				pLAGGR = BExLocalAggregation.Summation
			Case "02"
				pLAGGR = BExLocalAggregation.Maximum
			Case "03"
				pLAGGR = BExLocalAggregation.Minimum
			Case "04"
				pLAGGR = BExLocalAggregation.Count
			Case "05"
				pLAGGR = BExLocalAggregation.CountNonZero
			Case "06"
				pLAGGR = BExLocalAggregation.Average
			Case "07"
				pLAGGR = BExLocalAggregation.AverageNonZero
			Case "08"
				pLAGGR = BExLocalAggregation.StandardDeviation
			Case "09"
				pLAGGR = BExLocalAggregation.Variance
			Case "10"
				pLAGGR = BExLocalAggregation.SuppressResult
			Case "11"
				pLAGGR = BExLocalAggregation.FirstValue
			Case "12"
				pLAGGR = BExLocalAggregation.LastValue
			Case "13"
				pLAGGR = BExLocalAggregation.SummationOfRoundedValues
			Case Else
				BExXMessage.RaiseXMessage(New Exception("Invalid local Aggregation"))
		End Select

		' Both checks are needed: a Nothing field is skipped before the empty-string comparison,
		' so Integer.Parse only sees non-empty text.
		If Not (iCel.FLAT_POSIT Is Nothing) AndAlso Not iCel.FLAT_POSIT = "" Then
			pFLAT_POSIT = Integer.Parse(iCel.FLAT_POSIT)
		End If

		If Not (iCel.FLAT_S_POSIT Is Nothing) AndAlso Not iCel.FLAT_S_POSIT = "" Then
			pFLAT_S_POSIT = Integer.Parse(iCel.FLAT_S_POSIT)
		End If

		' "W" stands for a value sort, the same code that Sort sends. Empty or unlisted codes give
		' Unknown without an error, and Slicer is never produced here.
		Select Case iCel.FLAT_S_TYP
			Case "T"
				pFLAT_S_TYP = BExSortType.Text
			Case "W"
				pFLAT_S_TYP = BExSortType.Value
			Case "K"
				pFLAT_S_TYP = BExSortType.Key
			Case "H"
				pFLAT_S_TYP = BExSortType.Hierarchy
			Case "S"
				pFLAT_S_TYP = BExSortType.Selection
			Case Else
				pFLAT_S_TYP = BExSortType.Unknown
		End Select

		' Only "A", "D" and "H" are recognized; anything else, including empty, becomes Unknown.
		Select Case iCel.FLAT_S_DIR
			Case "A"
				pFLAT_S_DIR = BExSortDirection.Ascending
			Case "D"
				pFLAT_S_DIR = BExSortDirection.Descending
			Case "H"
				pFLAT_S_DIR = BExSortDirection.Hierarchy
			Case Else
				pFLAT_S_DIR = BExSortDirection.Unknown
		End Select

		' One code holds two settings: "X", "4" and "3" set ApplyToResults with Both, Columns and
		' Rows, and "", "2" and "1" clear it with the same three axes. For example, "4" gives
		' ApplyToResults True with Columns. An unlisted code leaves both fields at their previous
		' values.
		Select Case iCel.NSUBR
			Case "X"
				pNSUBR = True
				pDirectionForCalculation = BExDirectionForCalculation.Both
			Case "4"
				pNSUBR = True
				pDirectionForCalculation = BExDirectionForCalculation.Columns
			Case "3"
				pNSUBR = True
				pDirectionForCalculation = BExDirectionForCalculation.Rows
			Case ""
				pNSUBR = False
				pDirectionForCalculation = BExDirectionForCalculation.Both
			Case "2"
				pNSUBR = False
				pDirectionForCalculation = BExDirectionForCalculation.Columns
			Case "1"
				pNSUBR = False
				pDirectionForCalculation = BExDirectionForCalculation.Rows
		End Select

	End Sub
	''' <summary>
	''' Returns the stored record rather than rebuilding one from the fields, so the values exactly
	''' match the last load.
	''' </summary>
	Friend Function Serialize() As BExDeSer_Cel
		Return pCell
	End Function


	''' <summary>
	''' The cell is addressed by its two member ids. The other arguments are encoded as server
	''' codes: booleans become "X" or "", and the enums become strings through the Convert
	''' functions.
	''' </summary>
	Public Sub SetListCalculation(ByVal iApplyToResults As Boolean, ByVal iCumulate As Boolean, ByVal iValueCalculation As BExPerCentLevel, ByVal iResultCalculation As BExLocalAggregation, ByVal iCalculationAxis As BExDirectionForCalculation)

		Dim pParameter As BExParameter
		Dim sTemp As String
		pParameter = New BExParameter
		' The server state check runs before any parameter is built or sent.
		Cells.Request.DataProvider.Application.ThrowServerStateNeeded()

		pParameter.Add("CMD", "SET_LIST_CALCULATION")
		' The two STRUCTURE_MEMBER entries, indexed 1 and 2, carry the member pair that identifies
		' this cell.
		pParameter.Add("STRUCTURE_MEMBER", 1, pEltUId1)
		pParameter.Add("STRUCTURE_MEMBER", 2, pEltUId2)
		If iApplyToResults = True Then
			sTemp = "X"
		Else
			sTemp = ""

		End If
		pParameter.Add("APPLY_TO_RESULTS", sTemp)
		If iCumulate = True Then
			sTemp = "X"
		Else
			sTemp = ""
		End If
		pParameter.Add("CUMULATION", sTemp)
		' RESULT_CALCULATION receives the one-character code of iValueCalculation (RankedList
		' gives "S"), and VALUE_CALCULATION receives the two-digit code of iResultCalculation
		' (Variance gives "09").
		pParameter.Add("RESULT_CALCULATION", ConvertValueCalculation(iValueCalculation))
		pParameter.Add("VALUE_CALCULATION", ConvertResultCalculation(iResultCalculation))
		' For example, Columns is sent as "2" and Rows as "1".
		pParameter.Add("AXIS", ConvertAxis(iCalculationAxis))

		' The provider and workbook names come from the owning chain, so the command targets the
		' data provider this cell was loaded from.
		pParameter.Add("DATA_PROVIDER", Cells.Request.DataProvider.Name)
		pParameter.Add("WORKBOOK_NAME", Cells.Request.DataProvider.Application.Name)

		' Local fields stay as loaded; new values appear only after the cell is rebuilt through
		' CreateFromDeSer.
		Cells.Request.DataProvider.Application.Process(pParameter)

	End Sub
	Public Sub SetValueProperties(ByVal iEmphasis As Boolean, ByVal iScalingFactor As Integer, ByVal iDecimalPlaces As Integer)

		Dim pParameter As BExParameter
		Dim sEmphasis As String

		pParameter = New BExParameter
		Cells.Request.DataProvider.Application.ThrowServerStateNeeded()
		If iEmphasis = True Then
			sEmphasis = "X"
		Else
			sEmphasis = ""
		End If

		pParameter.Add("CMD", "SET_VALUE_PROPERTIES")
		pParameter.Add("STRUCTURE_MEMBER", 1, pEltUId1)
		pParameter.Add("STRUCTURE_MEMBER", 2, pEltUId2)
		' A negative value leaves the parameter out, so -1 (the marker for no value) omits
		' SCALING_FACTOR, and 3 sends "3". DECIMAL_PLACES below follows the same rule.
		If iScalingFactor >= 0 Then
			pParameter.Add("SCALING_FACTOR", iScalingFactor.ToString())
		End If
		If iDecimalPlaces >= 0 Then
			pParameter.Add("DECIMAL_PLACES", iDecimalPlaces.ToString())
		End If
		' EMPHASIS is always sent, as "X" or "", so every call sets emphasis even when only
		' scaling or decimals should change.
		pParameter.Add("EMPHASIS", sEmphasis)


		pParameter.Add("DATA_PROVIDER", Cells.Request.DataProvider.Name)
		pParameter.Add("WORKBOOK_NAME", Cells.Request.DataProvider.Application.Name)

		Cells.Request.DataProvider.Application.Process(pParameter)

	End Sub

	''' <summary>
	''' Takes the dimension's BExSortDirection enum, not this class's. Only Ascending and Descending
	''' are mapped to "A" and "D"; other values leave sType unassigned.
	''' </summary>
	Public Sub Sort(ByVal iDirection As BExDimension.BExSortDirection)

		Dim pParameter As BExParameter
		Dim sType As String
		pParameter = New BExParameter
		Select Case iDirection
			Case BExDimension.BExSortDirection.Ascending
				sType = "A"
			Case BExDimension.BExSortDirection.Descending
				sType = "D"
		End Select

		Cells.Request.DataProvider.Application.ThrowServerStateNeeded()

		pParameter.Add("CMD", "SORT")
		pParameter.Add("STRUCTURE_MEMBER", 1, pEltUId1)
		pParameter.Add("STRUCTURE_MEMBER", 2, pEltUId2)
		' "W" requests a sort by value on this cell's member pair, the same code CreateFromDeSer
		' decodes as BExSortType.Value.
		pParameter.Add("SORT_TYPE", "W")
		pParameter.Add("SORT_DIRECTION", sType)
		pParameter.Add("DATA_PROVIDER", Cells.Request.DataProvider.Name)
		pParameter.Add("WORKBOOK_NAME", Cells.Request.DataProvider.Application.Name)

		Cells.Request.DataProvider.Application.Process(pParameter)
	End Sub
End Class
