' Translates selection data between the character codes and formats of ABAP fields, the enums and
' objects of the proxy tier, and display strings. Most code-to-enum conversions look up the code's
' position in a shared string array, so each array's order must match its enum. The reverse ToAbap
' overloads index the same array by the enum value. On top of these, the ToSelectedValue and
' ToPersonalValue families build ISelFullSelectedValue and ISelPersonalValue objects from
' selection values, hierarchy nodes, variables, dates or each other, and reuse the code
' conversions for operator, sign and hierarchy name. Read-mode helpers choose a mode from an
' object's allowed list and step down to a fallback when needed. All members are Shared and the
' arrays are only read, so no call order is required.
Option Explicit On
Option Infer On

Imports System
''' <summary>
'''   This Class will convert values stored in abap field to values in the
'''   proxy. Also converts proxy values to abap values.
''' </summary>
''' <remarks>
'''   NOTE: Any Converstion function that accepts Strings, which are defined as
'''           Conv_AbapField as return type, and other data type are arguments
'''           can be assumed to be a conversion of data type from Abap to 
'''           Medium tier and viceversa 
'''           OR from internal format to external format and viceversa 
'''         Any Converstion function that accepts Strings, which are defined as
'''           Conv_AbapField as argument type, and Presentation and related 
'''           Enums as return type, can be assumed to be a conversion of data 
'''           type from Abap to Presentation format and vice versa. This would
'''           involve intelligence regarding the Conv_AbapField data itself.
'''   NOTE: If a new Enum is created or any existing Enum is updated resulting
'''         in addition or deletion of an entry, it is imperative that the string
'''         array definitions within this class are also updated as per the new
'''         Enum values, with the Asterix entries added/removed at relevant places      
'''           
''' </remarks>
Public Class SELConvert

    'Screen Ops & Abap Ops Strings - Type Conversions
    Shared mOperatorType As String() = {"EQ", "BT", "CP", "GE", "LE", "GT", "LT", "NE", "NB"}
    ''' <summary>
    ''' Display labels listed in the same order as mOperatorType, so one position names the same
    ''' operator in both arrays: position 1 holds "BT" and "Between".
    ''' </summary>
    Shared pScreenOpType As String() = {"Equal To", "Between", "Contains Pattern", "Greater Equal", "Lesser Equal", "Greater Than", "Lesser Than", "Not Equal", "Not Between"}

    'Screen Sign Type and Abap Sign Types - Type Converstions
    Shared mSignType As String() = {"I", "E"}
    ''' <summary>
    ''' Labels for the sign codes, aligned by position with mSignType.
    ''' </summary>
    Shared pScreenSignType As String() = {"Including", "Excluding"}

    'PersValFlags to User Actions - Type Converstions
    Shared mPersValFlag As String() = {"0", "1", "2", "3", "4", "5"}

    ''' <summary>
    ''' Index 0 is the empty code, so a blank or Nothing start mode converts to enum value 0. The
    ''' read-mode and parameter-selection arrays below work the same way.
    ''' </summary>
    Shared mStartModeType As String() = {"", "F", "H", "O", "R"}

    ''' <summary>
    ''' ToReadMode and ToAbap(SELTReadMode) rely on each code's position matching its SELTReadMode
    ''' value, e.g. "Q" at index 3.
    ''' </summary>
    Shared mReadModeType As String() = {"", "M", "D", "Q", "T", "A"}

    ''' <summary>
    ''' Presentation-format codes indexed by SELTPresFormat value. They are matched exactly, so case
    ''' and surrounding spaces matter.
    ''' </summary>
    Shared mPresFormatType As String() = {"NONE", "INT", "EXT", "INT_NC", "EXT_NC", "EXT_MIX", "TXTSH", "TXTMD", "TXTLG", "SID"}

    ''' <summary>
    ''' Parameter-selection codes indexed by SELTParameterSelection value, with the blank code at
    ''' index 0.
    ''' </summary>
    Shared mParameterSelection As String() = {"", "P", "I", "S", "Q", "T", "M"}

#Region "Conversions : Abap to proper Type"

    ''' <summary>
    ''' Converts from Abap to Boolean
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToBoolean(ByVal iAbapValue As String) As Boolean
        ' Nothing counts as blank, so it yields False instead of failing on Trim.
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' Any non-blank content is True, not only "X": " " gives False, while "X" and "Y" both
        ' give True.
        Return (iAbapValue.Trim <> "")
    End Function

    ''' <summary>
    ''' Converts from proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As Boolean) As String
        ' Writes "X" for True and a single space for False, which is the form ToBoolean reads
        ' back.
        Return IIf(iValue, "X", " ")
    End Function

    ''' <summary>
    ''' Converts from Abap to integer, Internal format is no change
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns>the formatted integer string</returns>
    ''' <remarks></remarks>
    Public Shared Function ToInteger(ByVal iAbapValue As String) As Integer
        ' An empty string or Nothing, which VB string comparison treats as equal to "", gives 0
        ' before Parse is reached.
        If (iAbapValue = "") Then
            Return 0
        End If
        ' AllowTrailingSign accepts a minus after the digits, so "42-" parses to -42, matching
        ' what ToAbap(Integer) writes. NumberStyles.Integer also allows surrounding white space
        ' and a leading sign.
        Return Integer.Parse(iAbapValue, Globalization.NumberStyles.Integer Or _
                                         Globalization.NumberStyles.AllowTrailingSign)
    End Function

    ''' <summary>
    ''' Converts from proxy to Abap, Internal Format is no change
    ''' </summary>
    ''' <param name="iValue">The String to be formatted</param>
    ''' <returns>The formatted String</returns>
    ''' <remarks>This method is to be used for only Internal value conversion.
    '''   For external value conversion, use ToAbap(value, digit) instead.
    '''   Ex: To convert Calender week External values to ABAP format, the
    '''   ToAbap(value, digit) function is to be used.
    ''' </remarks>
    Public Shared Function ToAbap(ByVal iValue As Integer) As String
        ' The second section of the format applies to negatives and places the minus after the
        ' digits: 42 gives "42" and -42 gives "42-". The final "0" keeps zero as "0" rather than
        ' an empty string.
        Return iValue.ToString("#########0;#########0-")
    End Function

    ''' <summary>
    ''' Converts from proxy to Abap, Internal Format is no change
    ''' </summary>
    ''' <param name="iValue">The String to be formatted</param>
    ''' <param name="iDigits">The length requied for teh output</param>
    ''' <returns>The formatted String</returns>
    ''' <remarks>
    '''   Ex: To convert Calender week External values to ABAP format, the
    '''   ToAbap(value, digit) function will append the necessary leading zeroes
    '''   to make up the output to the lnegth required 
    ''' </remarks>
    Public Shared Function ToAbap(ByVal iValue As Integer, ByVal iDigits As Integer) As String
        ' Pads on the left with zeros to iDigits characters: ToAbap(7, 2) gives "07". Values
        ' already at or beyond the width are returned unchanged.
        Return ToAbap(iValue).PadLeft(iDigits, "0"c)
    End Function

    ''' <summary>
    ''' Converts from Abap to Date
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToDate(ByVal iAbapValue As String) As DateTime
        ' iAbapValue must not be Nothing, since Trim is called on it directly.
        Dim lValue As String = iAbapValue.Trim

        ' Blank and all-zero values both mean "no date". Returning Nothing from a DateTime
        ' function yields DateTime.MinValue, which ToAbap(DateTime) turns back into an empty
        ' string.
        If (lValue = "" Or lValue = "00000000") Then
            Return Nothing
        End If

        If (lValue.Length = 8) Then
            ' The fixed layout is four year digits, two month digits and two day digits.
            ' DateSerial builds the date from those parts, and CInt throws if any part is not
            ' numeric.
            Return DateSerial(CInt(lValue.Substring(0, 4)), CInt(lValue.Substring(4, 2)), CInt(lValue.Substring(6, 2)))
        End If

        Trace.Assert(False, "Could not convert given date value")
    End Function

    ''' <summary>
    ''' Converts from proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As DateTime) As String
        ' MinValue (what ToDate returns for blank input) and MaxValue both mean "no date" and are
        ' written as an empty field.
        If (iValue = DateTime.MinValue Or iValue = DateTime.MaxValue) Then
            Return ""
        End If
        ' Produces the eight-digit year-month-day layout that ToDate reads.
        Return String.Format("{0:yyyy}{0:MM}{0:dd}", iValue)
    End Function

    ''' <summary>
    ''' Converts from Abap to Time
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToTime(ByVal iAbapValue As String) As TimeSpan
        ' iAbapValue must not be Nothing, since Trim is called on it directly.
        Dim lValue As String = iAbapValue.Trim
        Dim lReturnValue As TimeSpan

        ' Blank or all-zero times give Nothing, which for TimeSpan is TimeSpan.Zero.
        ' ToAbap(TimeSpan) writes that back as an empty string.
        If (lValue = "" Or lValue = "000000") Then
            Return Nothing
        End If

        If (lValue.Length = 6) Then
            ' Two digits each for hours, minutes and seconds are summed: "093015" gives 9 hours,
            ' 30 minutes and 15 seconds.
            lReturnValue = TimeSpan.FromHours(CDbl(lValue.Substring(0, 2))) + _
                           TimeSpan.FromMinutes(CDbl(lValue.Substring(2, 2))) + _
                           TimeSpan.FromSeconds(CDbl(lValue.Substring(4, 2)))

            Return lReturnValue
        End If

        Trace.Assert(False, "Could not convert given time value")
    End Function

    ''' <summary>
    ''' Converts from proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As TimeSpan) As String
        ' Comparing a TimeSpan with Nothing compares it with TimeSpan.Zero. So midnight and the
        ' blank value from ToTime both produce an empty field, as do the two extremes.
        If (iValue = Nothing Or iValue = TimeSpan.MinValue Or iValue = TimeSpan.MaxValue) Then
            Return ""
        End If
        ' Each component is zero-padded to two digits, giving the six-character layout ToTime
        ' reads: 9:05:07 gives "090507".
        Return String.Format("{0:d2}{1:d2}{2:d2}", iValue.Hours, iValue.Minutes, iValue.Seconds)
    End Function

    ''' <summary>
    ''' Convert from Abap to Proxy
    ''' </summary>
    ''' <param name="iAbapValues"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAllowedOperators(ByVal iAbapValues() As String) As SelAllowedOperators
        ' Each ABAP code goes through ToOperatorType and sets the matching flag. Codes not found
        ' in mOperatorType map to -1 and set no flag. A repeated code just sets the same flag
        ' again.
        Dim lAllowedOperators As SelAllowedOperators

        For Each lAbapValue As String In iAbapValues
            Select Case ToOperatorType(lAbapValue)
                Case SELTOperatorType.Between
                    lAllowedOperators.Between = True
                Case SELTOperatorType.ContainsPattern
                    lAllowedOperators.ContainsPattern = True
                Case SELTOperatorType.Equal
                    lAllowedOperators.Equal = True
                Case SELTOperatorType.GreaterEqual
                    lAllowedOperators.GreaterEqual = True
                Case SELTOperatorType.GreaterThan
                    lAllowedOperators.GreaterThan = True
                Case SELTOperatorType.LessEqual
                    lAllowedOperators.LessEqual = True
                Case SELTOperatorType.LessThan
                    lAllowedOperators.LessThan = True
                ' The "NB" code reaches this case through its position in mOperatorType.
                Case SELTOperatorType.NotBetween
                    lAllowedOperators.NotBetween = True
                Case SELTOperatorType.NotEqual
                    lAllowedOperators.NotEqual = True
            End Select
        Next lAbapValue

        Return lAllowedOperators

    End Function

    ''' <summary>
    ''' Convert from Abap to Proxy
    ''' </summary>
    ''' <param name="iAbapValues"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAllowedReadModes(ByVal iAbapValues() As BExSelectorDeSer_ReadMode) As SELTReadMode()
        Dim lReadMode As SELTReadMode
        ' The result has one entry per input element, in input order. "M", "A", "D" and "Q" are
        ' the codes mapped to read modes.
        Dim lAllowedReadModes(iAbapValues.Length - 1) As SELTReadMode
        Dim lCount As Integer = 0

        For Each lAbapValue As BExSelectorDeSer_ReadMode In iAbapValues
            Select Case lAbapValue.READ_MODE
                Case "M" : lReadMode = SELTReadMode.MasterData
                Case "A" : lReadMode = SELTReadMode.Attributes
                Case "D" : lReadMode = SELTReadMode.Dimension
                Case "Q" : lReadMode = SELTReadMode.Query
            End Select
            lAllowedReadModes(lCount) = lReadMode
            lCount += 1
        Next

        Return lAllowedReadModes

    End Function

    ''' <summary>
    ''' Gets the tooltip string for displaying allowed readmode for a 
    ''' charactaristic 
    ''' </summary>
    ''' <param name="iReadMode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToScreenAllowedReadMode(ByVal iReadMode As SELTReadMode) As String
        ' Modes other than the three listed, such as Attributes, give an empty tooltip.
        Select Case iReadMode
            Case SELTReadMode.Dimension
                Return "Only in Infoprovider"
            Case SELTReadMode.MasterData
                Return "Only in Master Data"
            Case SELTReadMode.Query
                Return "Only in Query Context"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Convert from Abap to Proxy
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToOperatorType(ByVal iAbapValue As String) As SELTOperatorType
        ' Nothing is treated as blank before the lookup.
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' The enum value is the code's position in mOperatorType: "EQ" gives 0 and "BT" gives 1.
        ' An unknown code gives -1 from IndexOf, which is cast to the enum without a check.
        Return CType(Array.IndexOf(mOperatorType, iAbapValue), SELTOperatorType)
    End Function

    ''' <summary>
    ''' Convert from proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTOperatorType) As String
        ' Reverses ToOperatorType by indexing mOperatorType with the enum value. A value outside 0
        ' to 8 raises IndexOutOfRangeException.
        Return mOperatorType(iValue)
    End Function

    ''' <summary>
    ''' Convert from Abap to Proxy
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToSignType(ByVal iAbapValue As String) As SELTSignType
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' The result is the position in mSignType: "I" gives 0, "E" gives 1, and anything else
        ' gives -1.
        Return CType(Array.IndexOf(mSignType, iAbapValue), SELTSignType)
    End Function

    ''' <summary>
    ''' Convert from proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTSignType) As String
        ' Indexes mSignType, so only enum values 0 and 1 are in range.
        Return mSignType(iValue)
    End Function

    ''' <summary>
    ''' Convert from Abap to Proxy
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToPersValFlag(ByVal iAbapValue As String) As SELTPersValFlag
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' Codes "0" to "5" map to enum values 0 to 5 by position; any other text gives -1.
        Return CType(Array.IndexOf(mPersValFlag, iAbapValue), SELTPersValFlag)
    End Function

    ''' <summary>
    ''' Convert from Proxy to PersVal Flags
    ''' </summary>
    ''' <param name="iLowFlag"></param>
    ''' <param name="iHighFlag"></param>
    ''' <param name="iPersLowFlag"></param>
    ''' <param name="iPersHighFlag"></param>
    ''' <param name="iConcatenatedValue"></param>
    ''' <remarks></remarks>
    Private Shared Sub ToPersValFlag(ByVal iLowFlag As SELTLowHighFlag, ByVal iHighFlag As SELTLowHighFlag, ByRef iPersLowFlag As SELTPersValFlag, ByRef iPersHighFlag As SELTPersValFlag, ByVal iHierFlag As SELTLowHighFlag, ByVal iConcatenatedValue As Boolean)
        ' Derives the personal-value flags for the low and high sides from a selected value's low,
        ' high and hierarchy-name flags, and writes both ByRef outputs on every path. Only a low
        ' side of Value or Variable produces anything other than Nil. For example, low Value with
        ' high Variable gives Value and Variable. Low Value with high Value gives Value on both
        ' sides.
        Select Case iLowFlag
            Case SELTLowHighFlag.Constant
                iPersLowFlag = SELTPersValFlag.Nil
                iPersHighFlag = SELTPersValFlag.Nil
            Case SELTLowHighFlag.InfoObject
                iPersLowFlag = SELTPersValFlag.Nil
                iPersHighFlag = SELTPersValFlag.Nil
            Case SELTLowHighFlag.Nil
                iPersLowFlag = SELTPersValFlag.Nil
                iPersHighFlag = SELTPersValFlag.Nil
            Case SELTLowHighFlag.UID
                iPersLowFlag = SELTPersValFlag.Nil
                iPersHighFlag = SELTPersValFlag.Nil
            Case SELTLowHighFlag.Value
                If (iHighFlag = SELTLowHighFlag.Value) Then
                    iPersLowFlag = SELTPersValFlag.Value
                    iPersHighFlag = SELTPersValFlag.Value
                ElseIf (iHighFlag = SELTLowHighFlag.Variable) Then
                    iPersLowFlag = SELTPersValFlag.Value
                    iPersHighFlag = SELTPersValFlag.Variable
                Else
                    ' When the low side is Value and the high flag is neither Value nor Variable,
                    ' the outcome depends on two things. If the high side names an InfoObject or
                    ' the hierarchy name flag is Value, the low side becomes HierNode and the high
                    ' side Nil. Otherwise it is a plain value with a Nil high side.
                    If (iHighFlag = SELTLowHighFlag.InfoObject OrElse iHierFlag = SELTLowHighFlag.Value) Then
                        iPersLowFlag = SELTPersValFlag.HierNode
                        iPersHighFlag = SELTPersValFlag.Nil
                    Else
                        iPersLowFlag = SELTPersValFlag.Value
                        iPersHighFlag = SELTPersValFlag.Nil
                    End If
                End If

            ' A variable low side stays Variable and is paired with Value, Variable or Nil for the
            ' high side. The hierarchy flag is not consulted here.
            Case SELTLowHighFlag.Variable
                If (iHighFlag = SELTLowHighFlag.Value) Then
                    iPersLowFlag = SELTPersValFlag.Variable
                    iPersHighFlag = SELTPersValFlag.Value
                ElseIf (iHighFlag = SELTLowHighFlag.Variable) Then
                    iPersLowFlag = SELTPersValFlag.Variable
                    iPersHighFlag = SELTPersValFlag.Variable
                Else
                    iPersLowFlag = SELTPersValFlag.Variable
                    iPersHighFlag = SELTPersValFlag.Nil
                End If

            Case Else
                iPersLowFlag = SELTPersValFlag.Nil
                iPersHighFlag = SELTPersValFlag.Nil
        End Select

        ' Runs after the mapping, so only sides already set to Value become ConcatenatedValue;
        ' Variable and HierNode are left alone. For example, Value/Value with iConcatenatedValue
        ' True ends as ConcatenatedValue on both sides.
        If (iConcatenatedValue = True AndAlso iPersLowFlag = SELTPersValFlag.Value) Then
            iPersLowFlag = SELTPersValFlag.ConcatenatedValue
        End If

        If (iConcatenatedValue = True AndAlso iPersHighFlag = SELTPersValFlag.Value) Then
            iPersHighFlag = SELTPersValFlag.ConcatenatedValue
        End If
    End Sub

    ''' <summary>
    ''' Convert from proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTPersValFlag) As String
        ' Indexes mPersValFlag, so enum value v is written as the digit v for 0 to 5.
        Return mPersValFlag(iValue)
    End Function

    ''' <summary>
    ''' Convert from Abap to Proxy
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToStartMode(ByVal iAbapValue As String) As SELTStartMode
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' Blank or Nothing maps to position 0 because mStartModeType begins with the empty code.
        Return CType(Array.IndexOf(mStartModeType, iAbapValue), SELTStartMode)
    End Function

    ''' <summary>
    ''' Convert from Proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTStartMode) As String
        ' Enum value 0 writes the empty code.
        Return mStartModeType(iValue)
    End Function


    ''' <summary>
    ''' Convert from Abap to Proxy
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToReadMode(ByVal iAbapValue As String) As SELTReadMode
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' The same position lookup over mReadModeType: blank maps to 0 and "A" maps to 5.
        Return CType(Array.IndexOf(mReadModeType, iAbapValue), SELTReadMode)
    End Function

    ''' <summary>
    ''' Convert from Proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTReadMode) As String
        Return mReadModeType(iValue)
    End Function
    ''' <summary>
    ''' Called to get Current Readmode of the Selection 
    ''' </summary>
    '''<param name="iToolReadMode"></param>
    '''<param name="iUserReadMode"></param>
    ''' <remarks></remarks>
    ''' Returns User Set Read Mode else tool defined default readmode
    Public Shared Function ToCorrectReadMode(ByVal iToolReadMode As SELTReadMode, ByVal iUserReadMode As SELTReadMode) As SELTReadMode
        ' A user mode of Default means no user choice was made, so the tool's mode is used. Any
        ' other user value overrides it.
        If iUserReadMode = SELTReadMode.Default Then
            Return iToolReadMode
        End If
        Return iUserReadMode
    End Function
    ''' <summary>
    ''' Checks whether the given Readmode is among the allowed Readmodes 
    ''' </summary>
    ''' <param name="iReadMode"></param>
    ''' <remarks></remarks>
    Private Shared Function IsReadModeAllowed(ByVal iAllowedreadModes As SELTReadMode(), ByVal iReadMode As SELTReadMode) As Boolean
        Dim lIsReadModeAllowed As Boolean

        ' A Nothing list returns Nothing, which converts to False, so every mode counts as not
        ' allowed.
        If iAllowedreadModes Is Nothing Then
            Return Nothing
        End If
        ' A linear scan that stops at the first match; duplicates in the list make no difference.
        For Each lReadMode As SELTReadMode In iAllowedreadModes
            If lReadMode = iReadMode Then
                lIsReadModeAllowed = True
                Exit For
            End If
        Next

        Return lIsReadModeAllowed
    End Function

    ''' <summary>
    ''' Called to set the Readmode Property of a Selection Object 
    ''' </summary>
    ''' <param name="iReadMode"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetReadMode(ByVal cSelectionObject As ISelInfoObject, ByVal iReadMode As SELTReadMode)
        ' Tries the requested mode and, through recursive calls, steps down from Query to
        ' Dimension to MasterData whenever AllowedReadModes lacks it. Any other request, including
        ' MasterData and Attributes, sets MasterData directly, which ends the recursion. Example:
        ' Query with allowed list {Dimension} gives Dimension; with a Nothing list it gives
        ' MasterData.
        Select Case iReadMode
            Case SELTReadMode.Query
                If (IsReadModeAllowed(cSelectionObject.AllowedReadModes, iReadMode)) Then
                    cSelectionObject.ReadMode = iReadMode
                Else
                    SetReadMode(cSelectionObject, SELTReadMode.Dimension)
                End If
            Case SELTReadMode.Dimension
                If (IsReadModeAllowed(cSelectionObject.AllowedReadModes, iReadMode)) Then
                    cSelectionObject.ReadMode = iReadMode
                Else
                    SetReadMode(cSelectionObject, SELTReadMode.MasterData)
                End If
            Case Else
                cSelectionObject.ReadMode = SELTReadMode.MasterData
        End Select
    End Sub

    ''' <summary>
    ''' Called to set the Readmode Property of a Selection Object 
    ''' </summary>
    ''' <param name="iReadMode"></param>
    ''' <remarks></remarks>
    Public Shared Sub SetUserReadMode(ByVal cSelectionObject As ISelInfoObject, _
                                        ByVal iReadMode As SELTReadMode, _
                                        Optional ByVal iExecMode As SELTExecutionMode = SELTExecutionMode.Independent)
        ' When VHParameters is set, the user mode is reset to Default whatever iReadMode is.
        If (cSelectionObject.VHParameters Is Nothing) Then
            Select Case iReadMode
                Case SELTReadMode.Query
                    ' Query needs both permission in the allowed list and an execution mode other
                    ' than DesignTime; otherwise it falls back to Dimension. The recursive call
                    ' omits iExecMode, which only this branch reads.
                    If (IsReadModeAllowed(cSelectionObject.AllowedReadModes, iReadMode) AndAlso iExecMode <> SELTExecutionMode.DesignTime) Then
                        cSelectionObject.UserSetReadMode = iReadMode
                    Else
                        SetUserReadMode(cSelectionObject, SELTReadMode.Dimension)
                    End If
                Case SELTReadMode.Dimension
                    ' Dimension also needs a non-empty InfoProviderName. Failing either check
                    ' falls back to MasterData, which is set without consulting the allowed list.
                    If IsReadModeAllowed(cSelectionObject.AllowedReadModes, iReadMode) _
                        AndAlso cSelectionObject.InfoProviderName IsNot Nothing _
                        AndAlso cSelectionObject.InfoProviderName <> "" Then
                        cSelectionObject.UserSetReadMode = iReadMode
                    Else
                        SetUserReadMode(cSelectionObject, SELTReadMode.MasterData)
                    End If
                Case SELTReadMode.MasterData
                    cSelectionObject.UserSetReadMode = iReadMode
                ' Attributes and any other mode become Default, which ToCorrectReadMode treats as
                ' "no user choice".
                Case Else
                    cSelectionObject.UserSetReadMode = SELTReadMode.Default
            End Select
        Else
            cSelectionObject.UserSetReadMode = SELTReadMode.Default
        End If
    End Sub


    ''' <summary>
    ''' Converts From Abap To Proxy
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function ToPresentationFormat(ByVal iAbapValue As String) As SELTPresFormat
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' Position lookup in mPresFormatType: "NONE" gives 0 and unknown codes give -1.
        Return CType(Array.IndexOf(mPresFormatType, iAbapValue), SELTPresFormat)
    End Function

    ''' <summary>
    ''' Converst From Proxy To Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTPresFormat) As String
        Return mPresFormatType(iValue)
    End Function

    ''' <summary>
    ''' Converts the Text Type to the Presentation Format
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToPresentationFormat(ByVal iValue As SELTTextType) As SELTPresFormat
        ' Each text length maps to the format of the same name. None and any other value give
        ' SELTPresFormat.None.
        Select Case iValue
            Case SELTTextType.LongText : Return SELTPresFormat.LongText
            Case SELTTextType.MediumText : Return SELTPresFormat.MediumText
            Case SELTTextType.ShortText : Return SELTPresFormat.ShortText
            Case Else : Return SELTPresFormat.None
        End Select
    End Function

    ''' <summary>
    ''' True only for the exact type names NUMC, DATS and TIMS. The match is case sensitive, and
    ''' Nothing falls through to False.
    ''' </summary>
    Public Shared Function ToVarOffsetAllowed(ByVal iAbapDataType As String) As Boolean
        Dim lBoolean As Boolean = False

        Select Case iAbapDataType
            Case "NUMC" : lBoolean = True
            Case "DATS" : lBoolean = True
            Case "TIMS" : lBoolean = True
            Case Else : lBoolean = False
        End Select

        Return lBoolean
    End Function

#End Region

#Region "Conversion : Screen_Abap_Proxy"
    ''' <summary>
    ''' This Function accepts a ABAP field and converts the Selection Value 
    '''   in that ABAP field to the equivalent Enum Values, (both
    '''   Presentation and related)
    ''' </summary>
    ''' <param name="iAbapValue">ABAP Field containning Selection/Presentation
    '''   Value </param>
    ''' <param name="cPresentationType">Enum Value to be returned corresponding
    '''   to selection/presentation value in the ABAP Field</param>
    ''' <param name="cTextType">Enum Value to be returned, SELTOperation
    '''   Type corresponding to the selection/presentation value in the 
    '''   ABAP Field </param>
    ''' <remarks>
    '''   Called to convert the Abap Selection value to the Presentation Value
    '''   And the related Text type 
    ''' </remarks>
    Public Shared Sub ToPresentationType(ByVal iAbapValue As String, _
                            ByRef cPresentationType As SELTPresentation, _
                            ByRef cTextType As SELTTextType)
        ' Nothing is treated as blank, which lands in the default case.
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If

        ' Each single-character code selects a presentation and a text length. Key-and-text uses
        ' "G", "F", "E"; text-and-key uses "D", "C", "B"; text only uses "4", "5", "7", in long,
        ' medium, short order. For "2" and unknown codes cTextType is not assigned, so the
        ' caller's value stays. Example: "C" gives TextKey with MediumText.
        Select Case iAbapValue
            Case "2"
                cPresentationType = SELTPresentation.Key

            Case "G"
                cPresentationType = SELTPresentation.KeyText
                cTextType = SELTTextType.LongText
            Case "F"
                cPresentationType = SELTPresentation.KeyText
                cTextType = SELTTextType.MediumText
            Case "E"
                cPresentationType = SELTPresentation.KeyText
                cTextType = SELTTextType.ShortText

            Case "D"
                cPresentationType = SELTPresentation.TextKey
                cTextType = SELTTextType.LongText
            Case "C"
                cPresentationType = SELTPresentation.TextKey
                cTextType = SELTTextType.MediumText
            Case "B"
                cPresentationType = SELTPresentation.TextKey
                cTextType = SELTTextType.ShortText

            Case "4"
                cPresentationType = SELTPresentation.Text
                cTextType = SELTTextType.LongText
            Case "5"
                cPresentationType = SELTPresentation.Text
                cTextType = SELTTextType.MediumText
            Case "7"
                cPresentationType = SELTPresentation.Text
                cTextType = SELTTextType.ShortText

            Case Else
                cPresentationType = SELTPresentation.Default
        End Select
    End Sub

    ''' <summary>
    ''' This Function accepts Presentation Related Enum Values (both 
    '''   Presentation and texttype) as arguements and returns the 
    '''   Selection String(Abap String) for the Enum Empresentation 
    '''   Type with the related Text Type.
    ''' </summary>
    ''' <param name="iPresentationType"></param>
    ''' <param name="iTextType"></param>
    ''' <returns>Abap Character represeting the Presentation and 
    '''   Navigation Option set </returns>
    ''' <remarks> 
    '''   Called to convert the Presentation Value and related type into 
    '''   Abap String, If the Text Type is None, and Text Type is selected
    '''   in the Screen, Then Default Long text type is converted.
    ''' 
    '''   Note: This function is called only from the SelectionControl
    '''     ComboBox and is used directly.
    ''' </remarks>
    Public Shared Function ToAbap(ByVal iPresentationType As SELTPresentation, _
                                        ByVal iTextType As SELTTextType) As String
        ' This is the inverse of ToPresentationType. A text type of None is written as the
        ' long-text code, so KeyText with None gives "G". Key ignores the text type and gives "2";
        ' Default and other presentations give an empty string.
        Select Case iPresentationType
            Case SELTPresentation.Key
                Return "2"

            Case SELTPresentation.KeyText
                If (iTextType = SELTTextType.LongText OrElse iTextType = SELTTextType.None) Then Return "G"
                If (iTextType = SELTTextType.MediumText) Then Return "F"
                If (iTextType = SELTTextType.ShortText) Then Return "E"

            Case SELTPresentation.TextKey
                If (iTextType = SELTTextType.LongText OrElse iTextType = SELTTextType.None) Then Return "D"
                If (iTextType = SELTTextType.MediumText) Then Return "C"
                If (iTextType = SELTTextType.ShortText) Then Return "B"

            Case SELTPresentation.Text
                If (iTextType = SELTTextType.LongText OrElse iTextType = SELTTextType.None) Then Return "4"
                If (iTextType = SELTTextType.MediumText) Then Return "5"
                If (iTextType = SELTTextType.ShortText) Then Return "7"

            Case Else
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Converts the Enum to the actual string for display
    ''' </summary>
    ''' <param name="iPresentationType">The Presentation Type to be 
    '''   converted</param>
    ''' <returns>String that corresponds to the Presentation Type for 
    '''   being displayed</returns>
    ''' <remarks> Called while displaying information by value
    '''  </remarks>
    Public Shared Function ToScreenPresentationText(ByVal iPresentationType As SELTPresentation) As String
        ' Default and unknown presentations are labelled as key-and-text.
        Select Case iPresentationType
            Case SELTPresentation.Key : Return SELTexts.KeyType
            Case SELTPresentation.KeyText : Return SELTexts.KeyTextType
            Case SELTPresentation.TextKey : Return SELTexts.TextKeyType
            Case SELTPresentation.Text : Return SELTexts.TextType
            Case Else : Return SELTexts.KeyTextType

        End Select
    End Function

    ''' <summary>
    ''' Called to give the Presenttaion Value of a Selected Value
    ''' </summary>
    ''' <param name="iSelectedValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Public Shared Function ToPresentationValue(ByVal iSelectedValue As ISelFullSelectedValue, _
                                               ByVal iFormat As SELTPresentation) As String
        ' Intervals, whether including or excluding, show both ends joined by " - ". With KeyText,
        ' low "1000" with text "A" and high "2000" with text "B" gives "1000 - 2000[A;B]"; TextKey
        ' gives "A - B[1000;2000]".
        If ToOperatorType(iSelectedValue.ValueOperator) = SELTOperatorType.Between OrElse _
        ToOperatorType(iSelectedValue.ValueOperator) = SELTOperatorType.NotBetween Then
            Select Case iFormat
                Case SELTPresentation.Key
                    Return iSelectedValue.ValueLowExt + " - " + iSelectedValue.ValueHighExt
                Case SELTPresentation.KeyText
                    Return iSelectedValue.ValueLowExt + " - " + iSelectedValue.ValueHighExt + _
                        "[" + iSelectedValue.ValueLowText + ";" + iSelectedValue.ValueHighText + "]"
                Case SELTPresentation.Text
                    Return iSelectedValue.ValueLowText + " - " + iSelectedValue.ValueHighText
                Case SELTPresentation.TextKey
                    Return iSelectedValue.ValueLowText + " - " + iSelectedValue.ValueHighText + _
                        "[" + iSelectedValue.ValueLowExt + ";" + iSelectedValue.ValueHighExt + "]"
                Case Else
                    Return iSelectedValue.ValueLowExt + " - " + iSelectedValue.ValueHighExt
            End Select
        End If


        ' Single values show only the low side: KeyText gives "1000[A]" and TextKey gives
        ' "A[1000]". Default and other formats show the external key alone.
        Select Case iFormat
            Case SELTPresentation.Key
                Return iSelectedValue.ValueLowExt
            Case SELTPresentation.KeyText
                Return (iSelectedValue.ValueLowExt + "[" + iSelectedValue.ValueLowText + "]")
            Case SELTPresentation.Text
                Return iSelectedValue.ValueLowText
            Case SELTPresentation.TextKey
                Return (iSelectedValue.ValueLowText + "[" + iSelectedValue.ValueLowExt + "]")
            Case Else
                Return iSelectedValue.ValueLowExt
        End Select
    End Function

    Public Shared Function ToPresentationNode(ByVal iValue As ISelHierNodeValue, _
                                       ByVal iFormat As SELTPresentation) As String
        ' The same layout for a hierarchy node, with TechName as the key and DisplayText as the
        ' text: KeyText for node "N1" with text "Node" gives "N1[Node]".
        Select Case iFormat
            Case SELTPresentation.Key
                Return iValue.TechName
            Case SELTPresentation.KeyText
                Return iValue.TechName & "[" & iValue.DisplayText & "]"
            Case SELTPresentation.Text
                Return iValue.DisplayText
            Case SELTPresentation.TextKey
                Return iValue.DisplayText & "[" & iValue.TechName & "]"
            Case Else
                Return iValue.TechName
        End Select
    End Function

    ''' <summary>
    ''' Called to give the Presenttaion Value of a Selected Value
    ''' </summary>
    ''' <param name="iSelectedValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' 
    Public Shared Function ToPresentationInterval(ByVal iSelectedValue As ISelFullSelectedValue, _
                                                  ByVal iFormat As SELTPresentation) As String

        ' Unlike ToPresentationValue, the ends are separated by ":", and the bracketed forms are
        ' joined with no separator: KeyText with 1000/A and 2000/B gives "1000[A]2000[B]". The
        ' operator is not checked, so the high side is always included.
        Select Case iFormat
            Case SELTPresentation.Key
                Return iSelectedValue.ValueLowExt + ":" + iSelectedValue.ValueHighExt
            Case SELTPresentation.KeyText
                Return iSelectedValue.ValueLowExt + "[" + iSelectedValue.ValueLowText + "]" + _
                    iSelectedValue.ValueHighExt + "[" + iSelectedValue.ValueHighText + "]"
            Case SELTPresentation.Text
                Return iSelectedValue.ValueLowText + ":" + iSelectedValue.ValueHighText
            Case SELTPresentation.TextKey
                Return iSelectedValue.ValueLowText + "[" + iSelectedValue.ValueLowExt + "]" + _
                    iSelectedValue.ValueHighText + "[" + iSelectedValue.ValueHighExt + "]"
            Case Else
                Return (iSelectedValue.ValueLowExt + ":" + iSelectedValue.ValueHighExt)

        End Select
    End Function

    ''' <summary>
    ''' Called to give the Text Type of the Selected Value Passed
    ''' </summary>
    ''' <param name="iTextType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToScreenTextTypeText(ByVal iTextType As SELTTextType) As String
        ' None and unknown types both use the no-text label.
        Select Case iTextType
            Case SELTTextType.None : Return SELTexts.NoText
            Case SELTTextType.ShortText : Return SELTexts.ShortText
            Case SELTTextType.MediumText : Return SELTexts.MediumText
            Case SELTTextType.LongText : Return SELTexts.LongText
            Case Else : Return SELTexts.NoText
        End Select
    End Function
#End Region

#Region "Conversion : ABAP-Proxy"
    ''' <summary>
    ''' Converst from Abap To Proxy
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToVariableType(ByVal iAbapValue As String) As SELTVariableType
        ' Val reads the leading number of the code and stops at the first non-numeric character.
        ' So "3" gives 3, "12X" gives 12, and blank or non-numeric text gives 0. The result
        ' becomes the enum without a range check.
        Return CInt(Val(iAbapValue))
    End Function

    ''' <summary>
    ''' Converst from Proxy to Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTVariableType) As String
        ' Val takes the enum's numeric value as a Double, and CStr writes whole numbers without
        ' decimals, so value 3 gives "3".
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Converts From Abap To Proxy
    ''' </summary>
    ''' <param name="iAbapValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToParameterSelection(ByVal iAbapValue As String) As SELTParameterSelection
        If (iAbapValue Is Nothing) Then
            iAbapValue = ""
        End If
        ' Position lookup in mParameterSelection: blank or Nothing maps to 0 and "M" maps to 6.
        Return CType(Array.IndexOf(mParameterSelection, iAbapValue), SELTParameterSelection)
    End Function

    ''' <summary>
    ''' Converts From Proxy To Abap
    ''' </summary>
    ''' <param name="iValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As SELTParameterSelection) As String
        Return mParameterSelection(iValue)
    End Function

#End Region

#Region "Conversion: Proxy-Proxy"

    Public Shared Function ToValueText(ByVal iSelectionValue As ISelSelectionValue, _
                                       ByVal iTextType As SELTTextType) As String
        ' None returns the technical name in place of a text.
        Select Case iTextType
            Case SELTTextType.LongText : Return iSelectionValue.LongText
            Case SELTTextType.MediumText : Return iSelectionValue.MediumText
            Case SELTTextType.ShortText : Return iSelectionValue.ShortText
            Case SELTTextType.None : Return iSelectionValue.TechName
        End Select
    End Function

    Public Shared Function ToSelectedValueKey(ByVal iSelectedValue As ISelFullSelectedValue) As String
        ' Joins nine fields with ":" in a fixed order: low internal and external values, high
        ' internal and external values, hierarchy name and version, operator code, and the two
        ' shifts. Two values produce the same key only when all nine fields match.
        Return iSelectedValue.ValueLowInt + ":" + iSelectedValue.ValueLowExt + ":" + _
                iSelectedValue.ValueHighInt + ":" + iSelectedValue.ValueHighExt + ":" + _
                    iSelectedValue.HierName + ":" + iSelectedValue.HierVersion + ":" + _
                        iSelectedValue.ValueOperator + ":" + _
                            iSelectedValue.ShiftLow + ":" + iSelectedValue.ShiftHigh
    End Function

    Public Shared Function ToHierarchyKey(ByVal iHierarchy As ISelHierarchy) As String
        ' Name, version and valid-to date joined with "|" form the key, so different versions or
        ' dates of the same hierarchy get different keys.
        Return iHierarchy.TechName + "|" + iHierarchy.Version + "|" + iHierarchy.DateTo
    End Function

    Public Shared Function ToPersonalValueKey(ByVal iPersonalValue As ISelPersonalValue) As String
        With iPersonalValue
            ' Nine fields joined with "|": object name, operator, sign, both external values with
            ' their flags, hierarchy name and node InfoObject name.
            Return .ObjName & "|" & .Operator & "|" & .Sign & _
                    "|" & .LowExternalValue & "|" & .LowFlag & _
                    "|" & .HighExternalValue & "|" & .HighFlag & _
                    "|" & .HierarchyName & "|" & .NodeIObjName
        End With
    End Function

    Public Shared Function ToImageIndex(ByVal iOpType As SELTOperatorType) As Integer
        ' Each operator selects a fixed image index. ContainsPattern, NotBetween and unknown
        ' values share the index used for Equal.
        Select Case iOpType
            Case SELTOperatorType.Equal : Return 20
            Case SELTOperatorType.GreaterEqual : Return 21
            Case SELTOperatorType.LessEqual : Return 23
            Case SELTOperatorType.NotEqual : Return 24
            Case SELTOperatorType.GreaterThan : Return 28
            Case SELTOperatorType.LessThan : Return 29
            Case SELTOperatorType.Between : Return 30
            Case Else : Return 20
        End Select
    End Function

    Public Shared Function ToVarImageIndex(ByVal iOpType As SELTOperatorType) As Integer
        ' The variable counterpart of ToImageIndex, with its own indices. NotEqual uses the same
        ' index in both methods, and unlisted operators share the Equal index.
        Select Case iOpType
            Case SELTOperatorType.Equal : Return 26
            Case SELTOperatorType.GreaterEqual : Return 25
            Case SELTOperatorType.LessEqual : Return 27
            Case SELTOperatorType.NotEqual : Return 24
            Case SELTOperatorType.GreaterThan : Return 33
            Case SELTOperatorType.LessThan : Return 32
            Case SELTOperatorType.Between : Return 34
            Case Else : Return 26
        End Select

    End Function

#End Region

#Region "Encapsulation And Decapsulations"

    ''' <summary>
    ''' Converts a string to date format required
    ''' </summary>
    ''' <param name="iDateString">Date represented as String</param>
    ''' <param name="iFormatString">Format for the date string</param>
    ''' <returns>Date Type Encapsulated value</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function ToDateFormat(ByVal iDateString As String, ByVal iFormatString As String) As DateTime
        Try
            ' The "d" standard format makes ParseExact use the ShortDatePattern of the supplied
            ' format info, which is set to iFormatString, so the string must follow that pattern
            ' exactly. If either argument is Nothing, today's date is returned instead of
            ' throwing.
            If iDateString IsNot Nothing AndAlso iFormatString IsNot Nothing Then
                Dim lDTFormatInfo As Globalization.DateTimeFormatInfo = New Globalization.DateTimeFormatInfo
                lDTFormatInfo.ShortDatePattern = iFormatString
                Return Date.ParseExact(iDateString, "d", lDTFormatInfo)
            Else
                Return Date.Today
            End If
        Catch ex As FormatException
            SELErrorHandler.LogWarning("SELConvert", "ToDateFormat", "Format Exception")
            Return Date.Today
        End Try
    End Function

    ''' <summary>
    ''' Converts a date to a string in the given format
    ''' </summary>
    ''' <param name="iDate">Date to be converted</param>
    ''' <param name="iFormatString">Format for the date string</param>
    ''' <returns>Date as String</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function ToDateString(ByVal iDate As DateTime, ByVal iFormatString As String) As String
        Try
            ' A Nothing format gives an empty string. An invalid format string raises
            ' FormatException, which is logged and also gives an empty string.
            If iFormatString IsNot Nothing Then
                Return iDate.ToString(iFormatString)

            Else
                Return ""
            End If
        Catch ex As FormatException
            SELErrorHandler.LogWarning("SELConvert", "ToDateString", "Format Exception")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Case 1 
    '''   If iHierName is Nothing, return value is "!FLATLIST"
    ''' Case 2
    '''   if iHierName has a value, it is returned unchanged
    ''' </summary>
    ''' <param name="iHierName">Value to be changed can be nothing</param>
    ''' <returns>Return value in some cases may mean no change</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function ToHierName(ByVal iHierName As String) As String
        ' Whitespace-only names count as missing too, so "  " becomes "!FLATLIST". A real name is
        ' returned untrimmed.
        If (iHierName Is Nothing OrElse Trim(iHierName) = String.Empty) Then
            Return "!FLATLIST"
        Else
            Return iHierName
        End If
    End Function

    ''' <summary>
    ''' Wraps one selection value as a single-value selection on the flat list, with the given
    ''' operator and sign written as ABAP codes. Only the low side is filled. Nothing comes back
    ''' when iSelectionValue is Nothing.
    ''' </summary>
    Public Shared Function ToSelectedValue(ByVal iSelectionValue As ISelSelectionValue, _
                                                ByVal iInfoObjectName As String, _
                                                Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                                Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        If (iSelectionValue IsNot Nothing) Then
            lSelectedValue = New SelSelectedValue
            ' The external low value comes from TechName and the text from DisplayText; the NC
            ' fields are copied separately from their own sources.
            lSelectedValue.ValueLowExt = iSelectionValue.TechName
            lSelectedValue.ValueLowExtNC = iSelectionValue.ExternalValueNC
            lSelectedValue.ValueLowInt = iSelectionValue.InternalValue
            lSelectedValue.ValueLowIntNC = iSelectionValue.InternalValueNC
            lSelectedValue.ValueLowText = iSelectionValue.DisplayText
            lSelectedValue.LowFlag = SELTLowHighFlag.Value
            lSelectedValue.InfoObjectName = iInfoObjectName
            lSelectedValue.HierName = ToHierName(Nothing)
            lSelectedValue.ValueOperator = ToAbap(iOperator)
            lSelectedValue.ValueSign = ToAbap(iSign)
            Return lSelectedValue
        End If
    End Function

    ''' <summary>
    ''' Like the flat overload, but when a hierarchy is given it also fills hierarchy data. Both
    ''' iSelectionValue and iInfoObject must be set, otherwise Nothing is returned.
    ''' </summary>
    Public Shared Function ToSelectedValue(ByVal iSelectionValue As ISelSelectionValue, _
                                                        ByVal iHierarchy As ISelHierarchy, _
                                                        ByVal iInfoObject As ISelInfoObject, _
                                                        Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                                        Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        If (iSelectionValue IsNot Nothing AndAlso iInfoObject IsNot Nothing) Then
            lSelectedValue = New SelSelectedValue
            lSelectedValue.ValueLowExt = iSelectionValue.TechName
            lSelectedValue.ValueLowExtNC = iSelectionValue.ExternalValueNC
            lSelectedValue.ValueLowInt = iSelectionValue.InternalValue
            lSelectedValue.ValueLowIntNC = iSelectionValue.InternalValueNC
            lSelectedValue.ValueLowText = iSelectionValue.DisplayText
            lSelectedValue.LowFlag = SELTLowHighFlag.Value
            lSelectedValue.InfoObjectName = iInfoObject.TechName
            lSelectedValue.HierName = ToHierName(Nothing)
            lSelectedValue.ValueOperator = ToAbap(iOperator)
            lSelectedValue.ValueSign = ToAbap(iSign)

            If (iHierarchy IsNot Nothing) Then
                ' With a hierarchy, the high external and internal values carry the node's
                ' InfoObject name, and HighFlag records whether that name is present.
                lSelectedValue.ValueHighExt = iSelectionValue.NodeIObjName
                lSelectedValue.ValueHighInt = iSelectionValue.NodeIObjName
                lSelectedValue.NodeIObjName = iSelectionValue.NodeIObjName
                If Not (iSelectionValue.NodeIObjName Is Nothing OrElse iSelectionValue.NodeIObjName = "") Then
                    lSelectedValue.HighFlag = SELTLowHighFlag.InfoObject
                Else
                    lSelectedValue.HighFlag = SELTLowHighFlag.Nil
                End If

                ' Replaces the flat-list name set above. A blank hierarchy TechName still ends as
                ' "!FLATLIST" through ToHierName.
                lSelectedValue.HierName = ToHierName(iHierarchy.TechName)
                lSelectedValue.HierNameFlag = SELTLowHighFlag.Value
                lSelectedValue.HierText = iHierarchy.DisplayText

                ' Version and valid-to date are carried only when the InfoObject depends on them;
                ' otherwise those fields and their flags stay unset.
                If (iInfoObject.IsVersionDependent = True) Then
                    lSelectedValue.HierVersion = iHierarchy.Version
                    lSelectedValue.HierVersionFlag = SELTLowHighFlag.Value
                End If

                If (iInfoObject.IsTimeDependent = True OrElse _
                    iInfoObject.IsStructureTimeDependent = True) Then

                    lSelectedValue.HierDateTo = iHierarchy.DateTo
                    lSelectedValue.HierDateToFlag = SELTLowHighFlag.Value
                End If
            End If

            Return lSelectedValue

        End If


    End Function

    ''' <summary>
    ''' Builds one selected value from the low side of iLowValue and, for intervals, the low side of
    ''' iHighValue; only the ValueLow fields of each input are read. The result always uses the
    ''' flat-list hierarchy and the passed operator and sign, not those of the inputs.
    ''' </summary>
    Public Shared Function ToSelectedValue(ByVal iLowValue As ISelFullSelectedValue, _
                                                ByVal iHighValue As ISelFullSelectedValue, _
                                                Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                                Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        If (iLowValue IsNot Nothing) Then
            lSelectedValue = New SelSelectedValue
            lSelectedValue.ValueLowExt = iLowValue.ValueLowExt
            lSelectedValue.ValueLowExtNC = iLowValue.ValueLowExtNC
            lSelectedValue.ValueLowInt = iLowValue.ValueLowInt
            lSelectedValue.ValueLowIntNC = iLowValue.ValueLowIntNC
            lSelectedValue.ValueLowText = iLowValue.ValueLowText
            lSelectedValue.LowFlag = iLowValue.LowFlag
            lSelectedValue.InfoObjectName = iLowValue.InfoObjectName
            lSelectedValue.HierName = ToHierName(Nothing)
            lSelectedValue.ValueOperator = ToAbap(iOperator)
            lSelectedValue.ValueSign = ToAbap(iSign)
            lSelectedValue.ShiftLow = iLowValue.ShiftLow

            ' High fields are filled only for Between and NotBetween. With no high value, the
            ' interval collapses to the low value at both ends: low "5" gives an interval from "5"
            ' to "5".
            If iOperator = SELTOperatorType.Between Or iOperator = SELTOperatorType.NotBetween Then
                If iHighValue Is Nothing Then
                    lSelectedValue.ValueHighExt = iLowValue.ValueLowExt
                    lSelectedValue.ValueHighExtNC = iLowValue.ValueLowExtNC
                    lSelectedValue.ValueHighInt = iLowValue.ValueLowInt
                    lSelectedValue.ValueHighIntNC = iLowValue.ValueLowIntNC
                    lSelectedValue.ValueHighText = iLowValue.ValueLowText
                    lSelectedValue.HighFlag = iLowValue.LowFlag
                    lSelectedValue.ShiftHigh = iLowValue.ShiftLow
                Else
                    lSelectedValue.ValueHighExt = iHighValue.ValueLowExt
                    lSelectedValue.ValueHighExtNC = iHighValue.ValueLowExtNC
                    lSelectedValue.ValueHighInt = iHighValue.ValueLowInt
                    lSelectedValue.ValueHighIntNC = iHighValue.ValueLowIntNC
                    lSelectedValue.ValueHighText = iHighValue.ValueLowText
                    lSelectedValue.HighFlag = iHighValue.LowFlag
                    lSelectedValue.ShiftHigh = iHighValue.ShiftLow
                End If
            End If

            Return lSelectedValue

        End If
    End Function

    Public Shared Function ToSelectedValue(ByVal iPersonalValue As ISelPersonalValue, _
                                                ByVal iInfoObject As ISelInfoObject, _
                                                Optional ByVal iHierarchy As ISelHierarchy = Nothing) As ISelFullSelectedValue
        ' Dispatches on the personal value's low flag. Value and ConcatenatedValue build a fixed
        ' value, HierNode builds a hierarchy selection, and Variable builds a variable reference.
        ' PersValueSet shows a message box and, like Nil, returns Nothing. iPersonalValue must not
        ' be Nothing, because LowFlag is read first.
        Select Case iPersonalValue.LowFlag
            Case SELTPersValFlag.Value
                Return ToFixSelectedValue(iPersonalValue)

            Case SELTPersValFlag.ConcatenatedValue
                Return ToFixSelectedValue(iPersonalValue)

            Case SELTPersValFlag.HierNode
                Return ToHierSelectedValue(iPersonalValue, iInfoObject, iHierarchy)

            Case SELTPersValFlag.PersValueSet
                MsgBox("PersValueSet: Not Supported Yet ")

            Case SELTPersValFlag.Variable
                Return ToVarSelectedValue(iPersonalValue)

            Case SELTPersValFlag.Nil

        End Select

    End Function

    Private Shared Function ToFixSelectedValue(ByVal iPersonalValue As ISelPersonalValue) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        ' Copies the low side and, for Between and NotBetween, the high side of a personal value.
        ' LowFlag and HighFlag are set to Value even when the source flag was ConcatenatedValue.
        ' The hierarchy name goes through ToHierName, so a blank name becomes "!FLATLIST".
        If (iPersonalValue IsNot Nothing) Then

            lSelectedValue = New SelSelectedValue
            lSelectedValue.ValueLowExt = iPersonalValue.LowExternalValue
            lSelectedValue.ValueLowExtNC = iPersonalValue.LowExternalValueNC
            lSelectedValue.ValueLowInt = iPersonalValue.LowValue
            lSelectedValue.ValueLowIntNC = iPersonalValue.LowValueNC
            lSelectedValue.ValueLowText = iPersonalValue.LowText
            lSelectedValue.LowFlag = SELTLowHighFlag.Value
            lSelectedValue.InfoObjectName = iPersonalValue.ObjName
            lSelectedValue.HierName = ToHierName(iPersonalValue.HierarchyName)
            ' The personal value holds enums; ToAbap turns them back into the ABAP operator and
            ' sign codes.
            lSelectedValue.ValueOperator = ToAbap(iPersonalValue.Operator)
            lSelectedValue.ValueSign = ToAbap(iPersonalValue.Sign)

            If iPersonalValue.Operator = SELTOperatorType.Between Or _
                iPersonalValue.Operator = SELTOperatorType.NotBetween Then

                lSelectedValue.ValueHighInt = iPersonalValue.HighValue
                lSelectedValue.ValueHighIntNC = iPersonalValue.HighValueNC
                lSelectedValue.ValueHighExt = iPersonalValue.HighExternalValue
                lSelectedValue.ValueHighExtNC = iPersonalValue.HighExternalValueNC
                lSelectedValue.ValueHighText = iPersonalValue.HighText

                lSelectedValue.HighFlag = SELTLowHighFlag.Value

            End If

            Return lSelectedValue

        End If

    End Function

    Private Shared Function ToHierSelectedValue(ByVal iHierPersonalValue As ISelPersonalValue, _
                                                            ByVal iInfoObject As ISelInfoObject, _
                                                            Optional ByVal iHierarchy As ISelHierarchy = Nothing) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        ' Builds a hierarchy-node selection. The low side is the node, the high external value
        ' carries the node's InfoObject name, and HighFlag records whether that name is set.
        ' Unlike the fixed variant, HierName is copied as is, without ToHierName.
        If (iHierPersonalValue IsNot Nothing) Then

            lSelectedValue = New SelSelectedValue
            lSelectedValue.ValueLowExt = iHierPersonalValue.LowExternalValue
            lSelectedValue.ValueLowExtNC = iHierPersonalValue.LowExternalValueNC
            lSelectedValue.ValueLowInt = iHierPersonalValue.LowValue
            lSelectedValue.ValueLowIntNC = iHierPersonalValue.LowValueNC
            lSelectedValue.ValueLowText = iHierPersonalValue.LowText
            lSelectedValue.LowFlag = SELTLowHighFlag.Value
            lSelectedValue.HierName = iHierPersonalValue.HierarchyName
            lSelectedValue.HierNameFlag = SELTLowHighFlag.Value
            lSelectedValue.InfoObjectName = iHierPersonalValue.ObjName
            lSelectedValue.NodeIObjName = iHierPersonalValue.NodeIObjName
            lSelectedValue.ValueHighExt = iHierPersonalValue.NodeIObjName

            If Not (iHierPersonalValue.NodeIObjName Is Nothing OrElse iHierPersonalValue.NodeIObjName = "") Then
                lSelectedValue.HighFlag = SELTLowHighFlag.InfoObject
            Else
                lSelectedValue.HighFlag = SELTLowHighFlag.Nil
            End If

            lSelectedValue.ValueOperator = ToAbap(iHierPersonalValue.Operator)
            lSelectedValue.ValueSign = ToAbap(iHierPersonalValue.Sign)

            ' Valid-to date, version and hierarchy text need both a hierarchy and an InfoObject;
            ' without either, these fields stay unset.
            If (iHierarchy IsNot Nothing AndAlso iInfoObject IsNot Nothing) Then
                If (iInfoObject.IsTimeDependent = True OrElse iInfoObject.IsStructureTimeDependent = True) Then


                    lSelectedValue.HierDateTo = iHierarchy.DateTo
                    lSelectedValue.HierDateToFlag = SELTLowHighFlag.Value
                End If

                If (iInfoObject.IsVersionDependent = True) Then
                    lSelectedValue.HierVersion = iHierarchy.Version
                    lSelectedValue.HierVersionFlag = SELTLowHighFlag.Value
                End If

                lSelectedValue.HierText = iHierarchy.DisplayText

            End If

            Return lSelectedValue

        End If

    End Function

    Private Shared Function ToVarSelectedValue(ByVal iPersonalValue As ISelPersonalValue) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        ' Only values whose low flag is Variable are converted; others give Nothing. Only the low
        ' side is copied, and LowFlag on the result becomes Variable.
        If (iPersonalValue IsNot Nothing AndAlso _
                iPersonalValue.LowFlag = SELTPersValFlag.Variable) Then

            lSelectedValue = New SelSelectedValue
            lSelectedValue.InfoObjectName = iPersonalValue.ObjName
            lSelectedValue.HierName = ToHierName(iPersonalValue.HierarchyName)
            lSelectedValue.ValueLowExt = iPersonalValue.LowExternalValue
            lSelectedValue.ValueLowExtNC = iPersonalValue.LowExternalValueNC
            lSelectedValue.ValueLowInt = iPersonalValue.LowValue
            lSelectedValue.ValueLowIntNC = iPersonalValue.LowValueNC
            lSelectedValue.ValueLowText = iPersonalValue.LowText
            lSelectedValue.ValueOperator = ToAbap(iPersonalValue.Operator)
            lSelectedValue.LowFlag = SELTLowHighFlag.Variable
            lSelectedValue.ValueSign = ToAbap(iPersonalValue.Sign)

            Return lSelectedValue

        End If

    End Function

    Public Shared Function ToSelectedValue(ByVal iHierNodeValue As ISelHierNodeValue, _
                                            ByVal iHierarchy As ISelHierarchy, _
                                                ByVal iInfoObject As ISelInfoObject, _
                                                    Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                                    Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        ' All three inputs are required. The node's TechName fills both external low fields, and
        ' its InternalValue fills both internal low fields.
        If (iHierNodeValue IsNot Nothing AndAlso iHierarchy IsNot Nothing AndAlso _
            iInfoObject IsNot Nothing) Then

            lSelectedValue = New SelSelectedValue
            lSelectedValue.ValueLowExt = iHierNodeValue.TechName
            lSelectedValue.ValueLowExtNC = iHierNodeValue.TechName
            lSelectedValue.ValueLowInt = iHierNodeValue.InternalValue
            lSelectedValue.ValueLowIntNC = iHierNodeValue.InternalValue
            lSelectedValue.LowFlag = SELTLowHighFlag.Value
            ' The hierarchy TechName is stored directly, without the "!FLATLIST" substitution used
            ' by the other builders.
            lSelectedValue.HierName = iHierarchy.TechName
            lSelectedValue.HierNameFlag = SELTLowHighFlag.Value
            lSelectedValue.HierText = iHierarchy.DisplayText
            lSelectedValue.NodeIObjName = iHierNodeValue.NodeIObjName
            ' The node's InfoObject name is also placed in the high external fields, and HighFlag
            ' records whether it is present. This is the layout the private ToHierPersonalValue
            ' reads back.
            lSelectedValue.ValueHighExt = iHierNodeValue.NodeIObjName
            lSelectedValue.ValueHighExtNC = iHierNodeValue.NodeIObjName


            If Not (iHierNodeValue.NodeIObjName Is Nothing OrElse iHierNodeValue.NodeIObjName = "") Then
                lSelectedValue.HighFlag = SELTLowHighFlag.InfoObject
            Else
                lSelectedValue.HighFlag = SELTLowHighFlag.Nil
            End If

            lSelectedValue.ValueLowText = iHierNodeValue.DisplayText
            lSelectedValue.InfoObjectName = iInfoObject.TechName
            lSelectedValue.ValueOperator = ToAbap(iOperator)
            lSelectedValue.ValueSign = ToAbap(iSign)

            If (iInfoObject.IsTimeDependent = True OrElse iInfoObject.IsStructureTimeDependent = True) Then


                lSelectedValue.HierDateTo = iHierarchy.DateTo
                lSelectedValue.HierDateToFlag = SELTLowHighFlag.Value
            End If

            If (iInfoObject.IsVersionDependent = True) Then
                lSelectedValue.HierVersion = iHierarchy.Version
                lSelectedValue.HierVersionFlag = SELTLowHighFlag.Value
            End If

            ' Tag exists only on the concrete class. The cast relies on lSelectedValue having been
            ' created as SelSelectedValue just above, and the field carries the node key.
            DirectCast(lSelectedValue, SelSelectedValue).Tag = iHierNodeValue.NodeKey
            Return lSelectedValue

        End If

    End Function

    Public Shared Function ToSelectedValue(ByVal iHierNodeValue As ISelHierNodeValue, _
                                           ByVal iVariableHierSelection As ISelFullSelectedValue, _
                                           ByVal iInfoObject As ISelInfoObject, _
                                                Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                                Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        ' Like the hierarchy overload, but the hierarchy name, text, version and valid-to date,
        ' with their flags, are copied unconditionally from an existing variable hierarchy
        ' selection. They are not derived from a hierarchy object and the InfoObject's
        ' dependencies.
        If (iHierNodeValue IsNot Nothing AndAlso iVariableHierSelection IsNot Nothing AndAlso _
            iInfoObject IsNot Nothing) Then

            lSelectedValue = New SelSelectedValue
            lSelectedValue.ValueLowExt = iHierNodeValue.TechName
            lSelectedValue.ValueLowExtNC = iHierNodeValue.TechName
            lSelectedValue.ValueLowInt = iHierNodeValue.InternalValue
            lSelectedValue.ValueLowIntNC = iHierNodeValue.InternalValue
            lSelectedValue.LowFlag = SELTLowHighFlag.Value
            lSelectedValue.HierName = iVariableHierSelection.HierName
            lSelectedValue.HierNameFlag = iVariableHierSelection.HierNameFlag
            lSelectedValue.HierText = iVariableHierSelection.HierText
            lSelectedValue.NodeIObjName = iHierNodeValue.NodeIObjName
            lSelectedValue.ValueHighExt = iHierNodeValue.NodeIObjName
            lSelectedValue.ValueHighExtNC = iHierNodeValue.NodeIObjName

            If Not (iHierNodeValue.NodeIObjName Is Nothing OrElse iHierNodeValue.NodeIObjName = "") Then
                lSelectedValue.HighFlag = SELTLowHighFlag.InfoObject
            Else
                lSelectedValue.HighFlag = SELTLowHighFlag.Nil
            End If

            lSelectedValue.ValueLowText = iHierNodeValue.DisplayText
            lSelectedValue.InfoObjectName = iInfoObject.TechName
            lSelectedValue.ValueOperator = ToAbap(iOperator)
            lSelectedValue.ValueSign = ToAbap(iSign)
            lSelectedValue.HierDateTo = iVariableHierSelection.HierDateTo
            lSelectedValue.HierDateToFlag = iVariableHierSelection.HierDateToFlag
            lSelectedValue.HierVersion = iVariableHierSelection.HierVersion
            lSelectedValue.HierVersionFlag = iVariableHierSelection.HierVersionFlag

            DirectCast(lSelectedValue, SelSelectedValue).Tag = iHierNodeValue.NodeKey
            Return lSelectedValue

        End If

    End Function


    Public Shared Function ToSelectedValue(ByVal iVariable As ISelVariable, _
                                               ByVal iVariableHierSelection As ISelFullSelectedValue, _
                                                ByVal iInfoObject As ISelInfoObject, _
                                                    Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                                    Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        ' A variable selection: the low external value is the variable's technical name and the
        ' low internal value is its Uid. LowFlag is Variable and the high side stays empty.
        If (iVariable IsNot Nothing AndAlso iInfoObject IsNot Nothing) Then

            lSelectedValue = New SelSelectedValue
            lSelectedValue.InfoObjectName = iInfoObject.TechName
            lSelectedValue.ValueLowExt = iVariable.TechName
            lSelectedValue.ValueLowExtNC = iVariable.TechName
            lSelectedValue.ValueLowInt = iVariable.Uid
            lSelectedValue.ValueLowIntNC = iVariable.Uid
            lSelectedValue.ValueLowText = iVariable.LongText
            lSelectedValue.ValueOperator = ToAbap(iOperator)
            lSelectedValue.LowFlag = SELTLowHighFlag.Variable
            lSelectedValue.ValueSign = ToAbap(iSign)

            If (iVariableHierSelection IsNot Nothing) Then
                ' The hierarchy name is copied even when blank; the remaining hierarchy fields
                ' follow only when that name is non-empty.
                lSelectedValue.HierName = iVariableHierSelection.HierName

                If (lSelectedValue.HierName IsNot Nothing AndAlso lSelectedValue.HierName <> "") Then

                    lSelectedValue.HierNameFlag = iVariableHierSelection.HierNameFlag
                    lSelectedValue.HierText = iVariableHierSelection.HierText
                    lSelectedValue.HierDateTo = iVariableHierSelection.HierDateTo
                    lSelectedValue.HierDateToFlag = iVariableHierSelection.HierDateToFlag
                    lSelectedValue.HierVersion = iVariableHierSelection.HierVersion
                    lSelectedValue.HierVersionFlag = iVariableHierSelection.HierVersionFlag

                End If
            End If

            Return lSelectedValue

        End If

    End Function

    Public Shared Function ToSelectedValue(ByVal iDate As Date, _
                                           ByVal iInfoObjectName As String, _
                                                    Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                                    Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelFullSelectedValue
        Dim lSelectedValue As ISelFullSelectedValue

        ' Dates are written in two layouts. External and text values use "dd.MM.yyyy"; internal
        ' values use "yyyyMMdd", the same layout ToAbap(DateTime) writes. The "." in a custom
        ' format is a literal character, so the external form does not follow the culture's date
        ' separator.
        lSelectedValue = New SelSelectedValue
        lSelectedValue.InfoObjectName = iInfoObjectName
        lSelectedValue.HierName = ToHierName(Nothing)

        lSelectedValue.ValueLowExt = iDate.ToString("dd.MM.yyyy")
        lSelectedValue.ValueLowExtNC = iDate.ToString("dd.MM.yyyy")
        lSelectedValue.ValueLowInt = iDate.ToString("yyyyMMdd")
        lSelectedValue.ValueLowIntNC = iDate.ToString("yyyyMMdd")

        lSelectedValue.ValueLowText = iDate.ToString("dd.MM.yyyy")

        lSelectedValue.ValueOperator = ToAbap(iOperator)
        lSelectedValue.LowFlag = SELTLowHighFlag.Value

        lSelectedValue.ValueSign = ToAbap(iSign)

        Return lSelectedValue

    End Function

    ''' <summary>
    ''' Called to convert the string into a collection of Selected Values.
    ''' The entries of the String are separated by ";"; each entry may carry
    ''' an operator prefix (&lt;, &lt;=, &gt;, &gt;=), a "!" for exclusion, or
    ''' be an interval "LOW - HIGH".
    ''' </summary>
    ''' <param name="iStringEntry"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ToSelectedValues(ByVal iStringEntry As String) As ISelFullSelectedValues
        Dim lStrSepArray() As Char
        Dim lStrSeparator As String
        Dim lstringarray As String()
        Dim lSelectedValue As ISelFullSelectedValue
        Dim lSelectedValues As ISelFullSelectedValues
        ' The collection is returned even when empty, so callers always get a non-Nothing result;
        ' it is constructed with the fixed text "dummy".
        lSelectedValues = New SelSelectedValues("dummy")
        lStrSeparator = ";"
        lStrSepArray = lStrSeparator.ToCharArray()

        If iStringEntry Is Nothing OrElse Trim(iStringEntry).Length < 1 Then
            Return lSelectedValues
        End If
        ' Entries are split on ";" only. Blank entries give Nothing from ToSelectedValue and are
        ' skipped. Example: "A;;1 - 9" yields two values, EQ "A" and BT from "1" to "9".
        lstringarray = iStringEntry.Split(lStrSepArray)
        If Not (lstringarray Is Nothing) Then

            For Each lString As String In lstringarray
                lSelectedValue = ToSelectedValue(lString)
                If Not lSelectedValue Is Nothing Then
                    lSelectedValues.Add(lSelectedValue)
                End If
            Next
        End If

        Return lSelectedValues

    End Function

    ''' <summary>
    ''' Parses one entry. The entry is trimmed, its operator and sign are derived from its prefix or
    ''' an interval marker, and the whole trimmed entry becomes the low external value; only for
    ''' "BT" is it split around " - ". Example: "&gt;=5" gives operator "GE", sign "I" and low value
    ''' "&gt;=5"; "!X" gives "EQ" with sign "E".
    ''' </summary>
    Private Shared Function ToSelectedValue(ByVal iStringEntry As String) As ISelFullSelectedValue
        Dim lSplitIndex As Integer
        Dim lSelectedValue As ISelFullSelectedValue = Nothing

        ' If no value entered, then return the empty selected value 
        If iStringEntry Is Nothing OrElse Trim(iStringEntry).Length < 1 Then
            Return lSelectedValue
        End If

        ' Trim the entry
        iStringEntry = TrimEntry(iStringEntry)

        lSelectedValue = New SelSelectedValue
        lSelectedValue.ValueLowExt = iStringEntry

        ' Parse the Operator
        lSelectedValue.ValueOperator = ParseOperator(iStringEntry)

        ' Parse the Sign
        lSelectedValue.ValueSign = ParseSign(iStringEntry)

        ' If the operator is BT, parse for min and max values 
        If lSelectedValue.ValueOperator = "BT" Then
            ' ParseOperator returns "BT" only when " - " is present in this same string, so
            ' lSplitIndex is never -1 here. The three characters of the marker are skipped for the
            ' high side.
            lSplitIndex = iStringEntry.IndexOf(" - ")
            lSelectedValue.ValueLowExt = iStringEntry.Substring(0, lSplitIndex)
            lSelectedValue.ValueHighExt = iStringEntry.Substring(lSplitIndex + 3)
        End If

        Return lSelectedValue
    End Function

    Private Shared Function TrimEntry(ByVal iStringEntry As String) As String
        ' Removes surrounding white space, then any "[" characters at either end. "]" is kept, so
        ' "[A]" becomes "A]".
        iStringEntry = Trim(iStringEntry)
        iStringEntry = iStringEntry.Trim(New Char() {"["c})
        Return iStringEntry
    End Function

    Private Shared Function ParseOperator(ByVal iString As String) As String
        Dim lprefix As Char
        Dim lString As String = "EQ"

        ' The first character decides the operator, and entries shorter than two characters are
        ' always "EQ".
        lprefix = iString.Chars(0)
        If iString.Length < 2 Then
            ' No additional choice is Smaller than Major Diference
            Return lString
        End If
        ' A leading "<" or ">" gives LE or GE when followed by "=", otherwise LT or GT. Any other
        ' entry is "BT" if it contains " - ", else "EQ". "NB" is never produced, so "!1 - 9" comes
        ' out as "BT" with sign "E".
        Select Case lprefix
            Case "<"c
                If iString.Chars(1) = "=" Then
                    lString = "LE"
                Else
                    lString = "LT"
                End If
            Case ">"c
                If iString.Chars(1) = "=" Then
                    lString = "GE"
                Else
                    lString = "GT"
                End If
            Case Else
                If (iString.IndexOf(" - ") > -1) Then
                    lString = "BT"
                Else
                    lString = "EQ"
                End If
        End Select
        Return lString

    End Function

    Private Shared Function ParseSign(ByVal iString As String) As String
        Dim lprefix As Char
        Dim lString As String = "I"

        lprefix = iString.Chars(0)
        If iString.Length < 2 Then
            ' No additional choice than diff is the default
            Return lString
        End If
        ' Only a leading "!" on an entry of two or more characters gives "E"; a lone "!" stays
        ' "I".
        Select Case lprefix
            Case "!"c
                lString = "E"
            Case Else
                lString = "I"
        End Select

        Return lString

    End Function

    ''' <summary>
    ''' Builds a personal value from a selection value on the flat list; iCompoundValue chooses
    ''' ConcatenatedValue over Value as the low flag. Only the low side is filled, and the operator
    ''' and sign are stored as enums. A Nothing selection value returns Nothing.
    ''' </summary>
    Public Shared Function ToPersonalValue(ByVal iSelectionValue As ISelSelectionValue, _
                                           ByVal iInfoObjectName As String, _
                                           ByVal iCompoundValue As Boolean, _
                                            Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                            Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelPersonalValue
        Dim lPersonalValue As ISelPersonalValue

        If (iSelectionValue Is Nothing) Then
            Return Nothing
        End If

        lPersonalValue = New SelPersonalValue
        If (iCompoundValue = True) Then
            lPersonalValue.LowFlag = SELTPersValFlag.ConcatenatedValue
        Else
            lPersonalValue.LowFlag = SELTPersValFlag.Value
        End If

        lPersonalValue.LowValue = iSelectionValue.InternalValue
        lPersonalValue.LowValueNC = iSelectionValue.InternalValueNC
        lPersonalValue.TechName = iSelectionValue.TechName
        lPersonalValue.LowExternalValue = iSelectionValue.TechName
        lPersonalValue.LowExternalValueNC = iSelectionValue.ExternalValueNC
        lPersonalValue.DisplayText = iSelectionValue.DisplayText
        lPersonalValue.Operator = iOperator
        lPersonalValue.Sign = iSign
        lPersonalValue.ObjName = iInfoObjectName
        lPersonalValue.HierarchyName = ToHierName(Nothing)

        Return lPersonalValue


    End Function

    Public Shared Function ToPersonalValue(ByVal iLowValue As ISelFullSelectedValue, _
                                           ByVal iHighValue As ISelFullSelectedValue, _
                                           ByVal iCompoundValue As Boolean, _
                                            Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                            Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelPersonalValue
        Dim lPersonalValue As ISelPersonalValue

        If (iLowValue Is Nothing) Then
            Return Nothing
        End If

        lPersonalValue = New SelPersonalValue

        ' Flags come from the low value's own low, high and hierarchy-name flags via
        ' ToPersValFlag. VB copies the ByRef results back into the LowFlag and HighFlag properties
        ' after the call.
        ToPersValFlag(iLowValue.LowFlag, iLowValue.HighFlag, lPersonalValue.LowFlag, lPersonalValue.HighFlag, iLowValue.HierNameFlag, iCompoundValue)

        lPersonalValue.LowValue = iLowValue.ValueLowInt
        lPersonalValue.LowValueNC = iLowValue.ValueLowIntNC
        lPersonalValue.TechName = iLowValue.ValueLowExt
        lPersonalValue.LowExternalValue = iLowValue.ValueLowExt
        lPersonalValue.LowExternalValueNC = iLowValue.ValueLowExtNC
        lPersonalValue.DisplayText = iLowValue.ValueLowText
        lPersonalValue.HighValue = iLowValue.ValueHighInt
        lPersonalValue.HighValueNC = iLowValue.ValueHighIntNC
        lPersonalValue.ObjName = iLowValue.InfoObjectName
        lPersonalValue.HierarchyName = ToHierName(Nothing)
        lPersonalValue.Operator = iOperator
        lPersonalValue.Sign = iSign
        ' The hierarchy name from iLowValue, passed through ToHierName, replaces the flat-list
        ' name set above.
        lPersonalValue.HierarchyName = ToHierName(iLowValue.HierName)
        If lPersonalValue.HierarchyName Is Nothing Then
            lPersonalValue.HierarchyName = "!FLATLIST"
        End If

        ' For Between and NotBetween, the high side is taken from iHighValue's low fields,
        ' replacing the ValueHighInt copied above. A missing high value throws with a user-facing
        ' message.
        If (iOperator = SELTOperatorType.Between Or iOperator = SELTOperatorType.NotBetween) Then
            If (iHighValue Is Nothing) Then
                Throw New Exception("Please select a High Value")
            End If
            lPersonalValue.HighValue = iHighValue.ValueLowInt
            lPersonalValue.HighValueNC = iHighValue.ValueLowIntNC
            lPersonalValue.HighExternalValue = iHighValue.ValueLowExt
            lPersonalValue.HighExternalValueNC = iHighValue.ValueLowExtNC
            ' Interval text is built from the low value and the high value, for example "1000 - 2000".
            lPersonalValue.TechName = iLowValue.ValueLowExt + " - " + iHighValue.ValueLowExt
            lPersonalValue.DisplayText = iLowValue.ValueLowText + " - " + iHighValue.ValueLowText
        End If

        Return lPersonalValue

    End Function

    Public Shared Function ToPersonalValue(ByVal iValue As ISelFullSelectedValue, _
                                            ByVal iCompoundValue As Boolean) As ISelPersonalValue
        Dim lPersonalValue As ISelPersonalValue

        If (iValue Is Nothing) Then
            Return Nothing
        End If

        lPersonalValue = New SelPersonalValue

        ' The flags computed from the selected value choose the copy routine. A low flag of
        ' Constant, InfoObject, UID or Nil maps to Nil in ToPersValFlag, so such values return
        ' Nothing.
        ToPersValFlag(iValue.LowFlag, iValue.HighFlag, lPersonalValue.LowFlag, lPersonalValue.HighFlag, iValue.HierNameFlag, iCompoundValue)

        Select Case lPersonalValue.LowFlag
            Case SELTPersValFlag.Value
                ToFixNCPersonalValue(iValue, lPersonalValue)

            Case SELTPersValFlag.ConcatenatedValue
                ToFixConcatenatedPersonalValue(iValue, lPersonalValue)

            Case SELTPersValFlag.HierNode
                ToHierPersonalValue(iValue, lPersonalValue)

            Case SELTPersValFlag.PersValueSet
                MsgBox("PersValueSet: Not Supported Yet ")

            Case SELTPersValFlag.Variable
                ToVarPersonalValue(iValue, lPersonalValue)

            Case SELTPersValFlag.Nil
                Return Nothing

            Case Else
                Return Nothing

        End Select

        Return lPersonalValue
    End Function

    ''' <summary>
    ''' Copies a fixed selected value into a personal value and converts the ABAP operator and sign
    ''' codes back to enums. An empty external value falls back to its NC counterpart, for the low
    ''' side and, in intervals, the high side. For Between and NotBetween, TechName and DisplayText
    ''' become "low - high" forms such as "10 - 20".
    ''' </summary>
    Private Shared Sub ToFixNCPersonalValue(ByVal iValue As ISelFullSelectedValue, _
                                            ByVal cPersonalValue As ISelPersonalValue)
        cPersonalValue.LowValue = iValue.ValueLowInt
        cPersonalValue.LowValueNC = iValue.ValueLowIntNC
        cPersonalValue.TechName = iValue.ValueLowExt
        cPersonalValue.LowExternalValue = iValue.ValueLowExt
        cPersonalValue.LowExternalValueNC = iValue.ValueLowExtNC
        ' The empty check also covers Nothing, since VB string comparison treats Nothing as equal
        ' to "".
        If (cPersonalValue.LowExternalValue = "" OrElse cPersonalValue.LowExternalValue Is Nothing) Then
            cPersonalValue.LowExternalValue = cPersonalValue.LowExternalValueNC
        End If
        cPersonalValue.DisplayText = iValue.ValueLowText
        cPersonalValue.HighValue = iValue.ValueHighInt
        cPersonalValue.ObjName = iValue.InfoObjectName
        cPersonalValue.HierarchyName = ToHierName(iValue.HierName)
        cPersonalValue.Operator = ToOperatorType(iValue.ValueOperator)
        If (cPersonalValue.Operator = SELTOperatorType.Between Or cPersonalValue.Operator = SELTOperatorType.NotBetween) Then
            cPersonalValue.HighValue = iValue.ValueHighInt
            cPersonalValue.HighValueNC = iValue.ValueHighIntNC
            cPersonalValue.HighExternalValue = iValue.ValueHighExt
            cPersonalValue.HighExternalValueNC = iValue.ValueHighExtNC
            If (cPersonalValue.HighExternalValue = "" OrElse cPersonalValue.HighExternalValue Is Nothing) Then
                cPersonalValue.HighExternalValue = cPersonalValue.HighExternalValueNC
            End If
            cPersonalValue.TechName = iValue.ValueLowExt + " - " + iValue.ValueHighExt
            cPersonalValue.DisplayText = iValue.ValueLowText + " - " + iValue.ValueHighText
        End If
        cPersonalValue.Sign = ToSignType(iValue.ValueSign)
        cPersonalValue.HierarchyName = ToHierName(iValue.HierName)
    End Sub

    ''' <summary>
    ''' Same as ToFixNCPersonalValue, except that empty external values are kept as they are and do
    ''' not fall back to the NC fields.
    ''' </summary>
    Private Shared Sub ToFixConcatenatedPersonalValue(ByVal iValue As ISelFullSelectedValue, _
                                            ByVal cPersonalValue As ISelPersonalValue)
        cPersonalValue.LowValue = iValue.ValueLowInt
        cPersonalValue.LowValueNC = iValue.ValueLowIntNC
        cPersonalValue.TechName = iValue.ValueLowExt
        cPersonalValue.LowExternalValue = iValue.ValueLowExt
        cPersonalValue.LowExternalValueNC = iValue.ValueLowExtNC

        cPersonalValue.DisplayText = iValue.ValueLowText
        cPersonalValue.HighValue = iValue.ValueHighInt
        cPersonalValue.ObjName = iValue.InfoObjectName
        cPersonalValue.HierarchyName = ToHierName(iValue.HierName)
        cPersonalValue.Operator = ToOperatorType(iValue.ValueOperator)
        If (cPersonalValue.Operator = SELTOperatorType.Between Or cPersonalValue.Operator = SELTOperatorType.NotBetween) Then
            cPersonalValue.HighValue = iValue.ValueHighInt
            cPersonalValue.HighValueNC = iValue.ValueHighIntNC
            cPersonalValue.HighExternalValue = iValue.ValueHighExt
            cPersonalValue.HighExternalValueNC = iValue.ValueHighExtNC
            cPersonalValue.TechName = iValue.ValueLowExt + " - " + iValue.ValueHighExt
            cPersonalValue.DisplayText = iValue.ValueLowText + " - " + iValue.ValueHighText
        End If
        cPersonalValue.Sign = ToSignType(iValue.ValueSign)
        cPersonalValue.HierarchyName = ToHierName(iValue.HierName)
    End Sub

    ''' <summary>
    ''' Builds a hierarchy-node personal value; both node and hierarchy are required, otherwise
    ''' Nothing is returned. The node's InternalValue fills both internal fields, its TechName fills
    ''' the name and both external fields, and the hierarchy name goes through ToHierName.
    ''' </summary>
    Public Shared Function ToHierPersonalValue(ByVal iHierNodeValue As ISelHierNodeValue, _
                                            ByVal iHierarchy As ISelHierarchy, _
                                            ByVal iInfoObjectName As String, _
                                            Optional ByVal iOperator As SELTOperatorType = SELTOperatorType.Equal, _
                                            Optional ByVal iSign As SELTSignType = SELTSignType.Including) As ISelPersonalValue

        Dim lHierPersonalValue As ISelPersonalValue

        If (iHierNodeValue Is Nothing OrElse iHierarchy Is Nothing) Then
            Return Nothing
        End If

        lHierPersonalValue = New SelPersonalValue
        lHierPersonalValue.LowFlag = SELTPersValFlag.HierNode
        lHierPersonalValue.LowValue = iHierNodeValue.InternalValue
        lHierPersonalValue.LowValueNC = iHierNodeValue.InternalValue
        lHierPersonalValue.TechName = iHierNodeValue.TechName
        lHierPersonalValue.LowExternalValue = iHierNodeValue.TechName
        lHierPersonalValue.LowExternalValueNC = iHierNodeValue.TechName
        lHierPersonalValue.DisplayText = iHierNodeValue.DisplayText
        lHierPersonalValue.HierarchyName = ToHierName(iHierarchy.TechName)
        lHierPersonalValue.ObjName = iInfoObjectName

        lHierPersonalValue.NodeIObjName = iHierNodeValue.NodeIObjName
        lHierPersonalValue.Operator = iOperator
        lHierPersonalValue.Sign = iSign

        Return lHierPersonalValue

    End Function

    ''' <summary>
    ''' Copies a hierarchy-node selection into a personal value. The node InfoObject name is taken
    ''' from the high external value, where the ToSelectedValue builders store it, and is replaced
    ''' by NodeIObjName when that field is non-empty.
    ''' </summary>
    Private Shared Sub ToHierPersonalValue(ByVal iSelectedValue As ISelFullSelectedValue, _
                                           ByVal iPersValue As ISelPersonalValue)

        If (iSelectedValue Is Nothing) Then Exit Sub
        iPersValue.LowFlag = SELTPersValFlag.HierNode
        iPersValue.LowValue = iSelectedValue.ValueLowInt
        iPersValue.LowValueNC = iSelectedValue.ValueLowIntNC
        iPersValue.HighValue = iSelectedValue.ValueHighInt
        iPersValue.HighValueNC = iSelectedValue.ValueHighIntNC
        iPersValue.TechName = iSelectedValue.ValueLowExt
        iPersValue.LowExternalValue = iSelectedValue.ValueLowExt
        iPersValue.LowExternalValueNC = iSelectedValue.ValueLowExtNC
        iPersValue.DisplayText = iSelectedValue.ValueLowText
        iPersValue.NodeIObjName = iSelectedValue.ValueHighExt
        If Not iSelectedValue.NodeIObjName Is Nothing AndAlso iSelectedValue.NodeIObjName <> "" Then
            iPersValue.NodeIObjName = iSelectedValue.NodeIObjName
        End If
        iPersValue.HierarchyName = ToHierName(iSelectedValue.HierName)
        iPersValue.ObjName = iSelectedValue.InfoObjectName
        iPersValue.Operator = ToOperatorType(iSelectedValue.ValueOperator)
        iPersValue.Sign = ToSignType(iSelectedValue.ValueSign)

    End Sub


    ''' <summary>
    ''' Copies a variable selection, including both high values, and sets LowFlag to Variable; the
    ''' HighFlag computed earlier by ToPersValFlag is kept. A Nothing selection leaves the personal
    ''' value unchanged.
    ''' </summary>
    Private Shared Sub ToVarPersonalValue(ByVal iSelectedValue As ISelFullSelectedValue, _
                                           ByVal iPersValue As ISelPersonalValue)

        If (iSelectedValue Is Nothing) Then Exit Sub
        iPersValue.LowFlag = SELTPersValFlag.Variable
        iPersValue.LowValue = iSelectedValue.ValueLowInt
        iPersValue.LowValueNC = iSelectedValue.ValueLowIntNC
        iPersValue.HighValue = iSelectedValue.ValueHighInt
        iPersValue.HighValueNC = iSelectedValue.ValueHighIntNC
        iPersValue.TechName = iSelectedValue.ValueLowExt
        iPersValue.LowExternalValue = iSelectedValue.ValueLowExt
        iPersValue.HighExternalValue = iSelectedValue.ValueHighExt
        iPersValue.LowExternalValueNC = iSelectedValue.ValueLowExtNC
        iPersValue.HighExternalValueNC = iSelectedValue.ValueHighExtNC
        iPersValue.DisplayText = iSelectedValue.ValueLowText
        iPersValue.NodeIObjName = iSelectedValue.NodeIObjName
        iPersValue.HierarchyName = ToHierName(iSelectedValue.HierName)
        iPersValue.ObjName = iSelectedValue.InfoObjectName
        iPersValue.Operator = ToOperatorType(iSelectedValue.ValueOperator)
        iPersValue.Sign = ToSignType(iSelectedValue.ValueSign)

    End Sub


#End Region

End Class
