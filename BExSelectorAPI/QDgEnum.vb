' Translates between the short text codes exchanged with the back end and the typed values used
' elsewhere in the program, with a To-named reader and at least one ToAbap writer for each type.
' Three styles are used: lookup tables where a code's array position is the enum number, numeric
' readers built on CInt or Val for enums sent as digits, and hand-written parsers for booleans,
' integers, dates and times. Every member is Shared and no method writes to the tables, so callers
' need no setup and no call order. Round trips are partial in places: some values write codes that
' read back as a different value.
Imports dramevel.bi.et.selector

''' <summary>
''' Shared conversions between back-end code strings and typed enums; table readers map a code
''' to its array position, numeric readers parse the text.
''' </summary>
Friend Class QDgEnum

    ''' <summary>
    ''' Only Shared members, so no instance is needed.
    ''' </summary>
    Private Sub New()
        '
        ' No instance creation is necessary.
        '
    End Sub ' New

    ''' <summary>
    ''' The position of each code is the enum value: "" at 0 means empty or Nothing reads as 0.
    ''' Lookup is exact, case-sensitive and untrimmed, and an unknown code reads as -1 without
    ''' an exception.
    ''' </summary>
    Private Shared mInfoObjectTypes() As String = {"", _
                                                   "CHA", _
                                                   "KYF", _
                                                   "TIM", _
                                                   "DPA", _
                                                   "VER", _
                                                   "UNI", _
                                                   "ATR", _
                                                   "MTA", _
                                                   "STR", _
                                                   "CKF", _
                                                   "RKF", _
                                                   "VAR"}
    ''' <summary>
    ''' Nothing, empty and all-blank text give False; any other text gives True, not only "X".
    ''' </summary>
    Public Overloads Shared Function ToBoolean(ByVal iAbapValue As String) As Boolean
        ' Nothing is turned into an empty string first so that Trim cannot throw, and it then
        ' gives the same False as empty text.
        If iAbapValue Is Nothing Then iAbapValue = ""
        ' Trim also strips tabs and line breaks, so text made only of those characters reads as
        ' False.
        Return (iAbapValue.Trim() <> "")
    End Function

    ''' <summary>
    ''' False is written as one space, not empty; ToBoolean trims, so both values round-trip.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As Boolean) As String
        ' IIf evaluates both branches and returns an Object, which CStr turns back into a
        ' one-character string; "X" is the only non-blank code this method produces.
        Return CStr(IIf(iValue, "X", " "))
    End Function

    ''' <summary>
    ''' Empty and Nothing both return 0 because VB string comparison treats Nothing as "". A
    ''' trailing sign is accepted, so "42-" gives -42; other text throws FormatException, and
    ''' values outside the Integer range throw OverflowException.
    ''' </summary>
    Public Overloads Shared Function ToInteger(ByVal iAbapValue As String) As Integer
        ' Only a zero-length or Nothing string takes this shortcut. Blank text such as three
        ' spaces is not caught here and reaches Parse, which throws FormatException because there
        ' are no digits.
        If iAbapValue = "" Then Return 0
        ' NumberStyles.Integer also allows leading and trailing white space and a leading sign, so
        ' " 42 " gives 42 and "-42" gives -42, while "-42-" with signs at both ends fails. The
        ' sign symbols come from the current culture because no format provider is passed.
        Return Integer.Parse(iAbapValue, System.Globalization.NumberStyles.Integer Or System.Globalization.NumberStyles.AllowTrailingSign)
    End Function

    ''' <summary>
    ''' Writes the form ToInteger reads: the trailing-sign text is accepted there, so "42-" parses
    ''' back to -42 and the two methods round-trip.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As Integer) As String
        ' Negative numbers carry the sign after the digits: -42 writes "42-", 0 writes "0".
        Return iValue.ToString("#########0;#########0-")
    End Function

    ''' <summary>
    ''' Relies on the one-argument overload for where the sign goes. A negative iDigits makes
    ''' PadLeft throw ArgumentOutOfRangeException, and zero or any width up to the text length
    ''' returns the text unchanged.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As Integer, ByVal iDigits As Integer) As String
        ' Pads the whole string, sign included: (42, 5) gives "00042", (-42, 5) gives "0042-".
        ' Longer strings are not cut.
        Return ToAbap(iValue).PadLeft(iDigits, "0"c)
    End Function

    ''' <summary>
    ''' Reads the eight-digit year, month and day layout that ToAbap(Date) writes, so results carry
    ''' no time of day. When the assertion fires and execution continues, the function ends without
    ''' a Return and yields Date's default, the same value as blank input.
    ''' </summary>
    Public Overloads Shared Function ToDate(ByVal iAbapValue As String) As Date
        ' Trim throws on Nothing.
        Dim lTempString As String = iAbapValue.Trim()
        ' The all-zero code is treated like blank text. For an eight-character value the three
        ' Substring parts are converted to Integer implicitly, so a non-digit such as a letter
        ' throws InvalidCastException instead of reaching the assertion.
        If lTempString = "" Or lTempString = "00000000" Then
            ' Returning Nothing gives Date.MinValue.
            Return Nothing
        ElseIf lTempString.Length = 8 Then
            ' YYYYMMDD; DateSerial rolls an out-of-range month or day into the next unit
            ' instead of failing, so month 13 becomes January of the following year.
            Return DateSerial(lTempString.Substring(0, 4), lTempString.Substring(4, 2), lTempString.Substring(6, 2))
        Else
            ' Any other length fails the trace assertion.
            Trace.Assert(False, "Could not convert given date value")
        End If
    End Function

    ''' <summary>
    ''' Pairs with ToDate. yyyy pads years below 1000 with zeros, so any date other than the two
    ''' extremes writes exactly eight digits. The time of day is dropped, so reading the text back
    ''' gives midnight of the same day.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As Date) As String
        ' Both MinValue and MaxValue write "", and ToDate reads "" back as MinValue, so
        ' MaxValue does not round-trip.
        If iValue = Nothing Or iValue = Date.MaxValue Then
            ' An empty string, not "00000000", is written for both extremes; ToDate accepts either
            ' form and gives MinValue for both.
            Return ""
        Else
            ' No format provider is passed, so the current culture's calendar supplies the year,
            ' month and day. Under a culture whose calendar is not Gregorian the digits differ and
            ' may not read back as the same date.
            Return String.Format("{0:yyyy}{0:MM}{0:dd}", iValue)
        End If
    End Function

    ''' <summary>
    ''' Reads the six-digit hour, minute and second layout. Each two-character part goes through
    ''' CDbl, so a pair that is not numeric throws InvalidCastException rather than reaching the
    ''' assertion.
    ''' </summary>
    Public Overloads Shared Function ToTime(ByVal iAbapValue As String) As TimeSpan
        ' Trim throws on Nothing.
        Dim lTempString As String = iAbapValue.Trim()
        ' Holds the sum of the three parts. Each part may exceed its usual range and is still
        ' added as given, so "006000" adds 60 minutes and gives 1 hour.
        Dim lTimeValue As TimeSpan

        ' Blank text and the all-zero code both give Zero, which is also the value
        ' ToAbap(TimeSpan) writes as an empty string.
        If lTempString = "" Or lTempString = "000000" Then
            Return TimeSpan.Zero
        ElseIf lTempString.Length = 6 Then
            ' HHMMSS: "134502" gives 13 h 45 min 02 s. The parts are added, so "250000" gives
            ' 1 day 1 hour.
            lTimeValue = TimeSpan.FromHours(CDbl(lTempString.Substring(0, 2))) + _
                         TimeSpan.FromMinutes(CDbl(lTempString.Substring(2, 2))) + _
                         TimeSpan.FromSeconds(CDbl(lTempString.Substring(4, 2)))
            Return lTimeValue
        Else
            ' Reached for any trimmed length other than 0 or 6, such as the four-character "1345".
            ' After the assertion the function ends without a Return, so a caller that continues
            ' receives TimeSpan.Zero.
            Trace.Assert(False, "Could not convert given time value")
        End If
    End Function

    ''' <summary>
    ''' Writes the layout ToTime reads, taking the hour, minute and second components of the value
    ''' and zero-padding each to two digits.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As TimeSpan) As String
        ' Midnight writes "" rather than "000000", and ToTime reads that back as Zero.
        If iValue = TimeSpan.Zero Or iValue = TimeSpan.MinValue Or iValue = TimeSpan.MaxValue Then
            ' TimeSpan.MinValue and MaxValue also write "" and come back from ToTime as Zero, so
            ' neither survives a round trip.
            Return ""
        Else
            ' Only Hours, Minutes and Seconds are written, so days and fractions are lost: 1
            ' day 1 hour writes "010000".
            Return String.Format("{0:d2}{1:d2}{2:d2}", iValue.Hours, iValue.Minutes, iValue.Seconds)
        End If
    End Function

    ''' <summary>
    ''' Array.IndexOf uses ordinary String equality, which is ordinal, so "cha" or " CHA" reads as
    ''' -1. The CType to the enum does not check that -1 or any other number is a defined member.
    ''' </summary>
    Public Overloads Shared Function ToInfoObjectType(ByVal iAbapValue As String) As QDeInfoObjectType
        ' Without this step IndexOf would search for a Nothing entry, find none and return -1;
        ' with it, Nothing finds the "" at position 0.
        If iAbapValue Is Nothing Then iAbapValue = ""
        ' Codes recur across tables with different numbers: "VAR" reads as 12 here, 16 in
        ' ToAggregationType, 6 in ToElementType and 7 in ToLayoutType. Each code must therefore go
        ' through the reader for its own enum.
        Return CType(Array.IndexOf(mInfoObjectTypes, iAbapValue), QDeInfoObjectType)
    End Function

    ''' <summary>
    ''' The table holds no duplicate codes, so writing the value read for any listed code gives that
    ''' same code back.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeInfoObjectType) As String
        ' The enum indexes the array directly: a value outside 0 to 12, including -1 from an
        ' unknown code, throws IndexOutOfRangeException. The other table writers below follow
        ' the same rule.
        Return mInfoObjectTypes(iValue)
    End Function

    ''' <summary>
    ''' "" is 0, "I" is 1, "E" is 2.
    ''' </summary>
    Private Shared mSign() As String = {"", _
                                        "I", _
                                        "E"}
    ''' <summary>
    ''' Other letters, and lower-case "i" or "e", read as -1, a value that ToAbap(QDeSign) cannot
    ''' write back.
    ''' </summary>
    Public Overloads Shared Function ToSign(ByVal iAbapValue As String) As QDeSign
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mSign, iAbapValue), QDeSign)
    End Function

    ''' <summary>
    ''' Only 0, 1 and 2 are valid indexes here; 0 writes an empty string.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSign) As String
        Return mSign(iValue)
    End Function

    ''' <summary>
    ''' 21 codes, enum values 0 to 20 in this order; inserting a code shifts every later value.
    ''' </summary>
    Private Shared mOpt() As String = {"", _
                                       "EQ", _
                                       "NE", _
                                       "BT", _
                                       "NB", _
                                       "LT", _
                                       "LE", _
                                       "GT", _
                                       "GE", _
                                       "CP", _
                                       "NP", _
                                       "AL", _
                                       "AG", _
                                       "NA", _
                                       "HL", _
                                       "TC", _
                                       "BC", _
                                       "TP", _
                                       "BP", _
                                       "TS", _
                                       "BS"}
    ''' <summary>
    ''' A two-letter operator must match exactly: "eq" or "EQ " gives -1. "BT" reads as 3 and "BS"
    ''' as 20.
    ''' </summary>
    Public Overloads Shared Function ToOpt(ByVal iAbapValue As String) As QDeOpt
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mOpt, iAbapValue), QDeOpt)
    End Function

    ''' <summary>
    ''' Valid values run from 0 to 20, and 0 writes an empty string rather than an operator.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeOpt) As String
        Return mOpt(iValue)
    End Function

    ''' <summary>
    ''' CInt rounds text with a fraction instead of rejecting it, so "1.5" gives 2 under a culture
    ''' that uses a period as the decimal point. The result is not checked against the enum's
    ''' members, so "7" gives 7 whether or not such a member exists.
    ''' </summary>
    Public Overloads Shared Function ToLowHighFlag(ByVal iAbapValue As String) As QDeLowHighFlag
        ' CInt throws InvalidCastException on empty or non-numeric text, unlike the Val-based
        ' readers, which return 0.
        Return CType(CInt(iAbapValue), QDeLowHighFlag)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeLowHighFlag) As String
        ' Writes the enum's number in decimal digits, without padding.
        Return CInt(iValue).ToString()
    End Function

    ''' <summary>
    ''' "0" to "7" map to 1 to 8 and "B" maps to 9; "8", "9" and "A" are absent and read as -1.
    ''' </summary>
    Private Shared mValuePresentation() As String = {"", _
                                                     "0", _
                                                     "1", _
                                                     "2", _
                                                     "3", _
                                                     "4", _
                                                     "5", _
                                                     "6", _
                                                     "7", _
                                                     "B", _
                                                     "C", _
                                                     "D", _
                                                     "E", _
                                                     "F", _
                                                     "G"}
    ''' <summary>
    ''' Digit codes are shifted by one, so "5" reads as 6, and the letters after "B" follow in
    ''' order, with "C" as 10 up to "G" as 14.
    ''' </summary>
    Public Overloads Shared Function ToValuePresentation(ByVal iAbapValue As String) As QDeValuePresentation
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mValuePresentation, iAbapValue), QDeValuePresentation)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeValuePresentation) As String
        ' Values 0 to 14 are valid; 0 writes an empty string.
        Return mValuePresentation(iValue)
    End Function

    ''' <summary>
    ''' Digits here are the enum's own number, so "3" gives 3, unlike the table readers such as
    ''' ToScalingFactor, where "3" gives 4.
    ''' </summary>
    Public Overloads Shared Function ToSelectionMode(ByVal iAbapValue As String) As QDeSelectionMode
        ' Same CInt rule as ToLowHighFlag.
        Return CType(CInt(iAbapValue), QDeSelectionMode)
    End Function

    ''' <summary>
    ''' Writes the text ToSelectionMode reads. A negative member writes a leading minus, which CInt
    ''' also accepts on reading.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSelectionMode) As String
        Return CInt(iValue).ToString()
    End Function

    ''' <summary>
    ''' "" throws here rather than giving 0, so a caller reading an optional field must supply a
    ''' digit.
    ''' </summary>
    Public Overloads Shared Function ToSelectionType(ByVal iAbapValue As String) As QDeSelectionType
        ' Same CInt rule as ToLowHighFlag.
        Return CType(CInt(iAbapValue), QDeSelectionType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSelectionType) As String
        Return CInt(iValue).ToString()
    End Function

    ''' <summary>
    ''' Hexadecimal text with the &amp;H prefix is also accepted by CInt, so "&amp;H2" gives 2.
    ''' </summary>
    Public Overloads Shared Function ToNavigationMode(ByVal iAbapValue As String) As QDeNavigationMode
        ' Same CInt rule as ToLowHighFlag.
        Return CType(CInt(iAbapValue), QDeNavigationMode)
    End Function

    ''' <summary>
    ''' Output is the plain decimal number, so a value written here reads back unchanged through
    ''' ToNavigationMode.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeNavigationMode) As String
        Return CInt(iValue).ToString()
    End Function

    ''' <summary>
    ''' 17 codes, values 0 to 16.
    ''' </summary>
    Private Shared mAggregationType() As String = {"", _
                                                   "SUM", _
                                                   "MAX", _
                                                   "MIN", _
                                                   "NO1", _
                                                   "NO2", _
                                                   "NOP", _
                                                   "AVG", _
                                                   "AV0", _
                                                   "AV1", _
                                                   "AV2", _
                                                   "CNT", _
                                                   "CN0", _
                                                   "FIR", _
                                                   "LAS", _
                                                   "STD", _
                                                   "VAR"}
    ''' <summary>
    ''' Three-letter codes only. "SUM" is 1 and "VAR" is 16, the last value.
    ''' </summary>
    Public Overloads Shared Function ToAggregationType(ByVal iAbapValue As String) As QDeAggregationType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mAggregationType, iAbapValue), QDeAggregationType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeAggregationType) As String
        ' Valid values run from 0 to 16.
        Return mAggregationType(iValue)
    End Function

    ''' <summary>
    ''' Eight entries, 0 to 7: "AMO" is 1 and "TIM" is 7. "TIM" also appears in mInfoObjectTypes,
    ''' where it reads as 3.
    ''' </summary>
    Private Shared mKeyFigureType() As String = {"", _
                                                 "AMO", _
                                                 "QUA", _
                                                 "NUM", _
                                                 "INT", _
                                                 "FLO", _
                                                 "DAT", _
                                                 "TIM"}
    Public Overloads Shared Function ToKeyFigureType(ByVal iAbapValue As String) As QDeKeyFigureType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mKeyFigureType, iAbapValue), QDeKeyFigureType)
    End Function

    ''' <summary>
    ''' Values 0 to 7 are valid, and 0 writes an empty string.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeKeyFigureType) As String
        Return mKeyFigureType(iValue)
    End Function

    ''' <summary>
    ''' Ten one-letter codes, 0 to 9: "C" is 1 and "X" is 9. The lookup is case-sensitive, so "c"
    ''' reads as -1.
    ''' </summary>
    Private Shared mInternalAbapType() As String = {"", _
                                                    "C", _
                                                    "D", _
                                                    "F", _
                                                    "N", _
                                                    "P", _
                                                    "S", _
                                                    "T", _
                                                    "V", _
                                                    "X"}
    Public Overloads Shared Function ToInternalAbapType(ByVal iAbapValue As String) As QDeInternalAbapType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mInternalAbapType, iAbapValue), QDeInternalAbapType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeInternalAbapType) As String
        Return mInternalAbapType(iValue)
    End Function

    ''' <summary>
    ''' The Double from Val is converted to the enum with rounding to the nearest even number, so
    ''' "1.5" and "2.5" both give 2. No check is made that the number is a defined member.
    ''' </summary>
    Public Overloads Shared Function ToCompoundState(ByVal iAbapValue As String) As QDeCompoundState
        ' Val reads the leading number and ignores the rest, so "" gives 0 and "2X" gives 2;
        ' it does not throw on text, and it expects a period as the decimal point in any
        ' culture. The other Val readers below behave the same.
        Return CType(Val(iAbapValue), QDeCompoundState)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeCompoundState) As String
        ' Val on the enum gives its number, and CStr writes it in plain digits: 3 writes "3".
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Eighteen entries, 0 to 17: "REP" is 1 and "DIM" is 17. "CEL" reads as 14 here but as 3 in
    ''' ToLayoutType.
    ''' </summary>
    Private Shared mElementType() As String = {"", _
                                               "REP", _
                                               "STR", _
                                               "SEL", _
                                               "CKF", _
                                               "RKF", _
                                               "VAR", _
                                               "SOB", _
                                               "FML", _
                                               "ATR", _
                                               "FLT", _
                                               "CON", _
                                               "EXC", _
                                               "CHA", _
                                               "CEL", _
                                               "STM", _
                                               "SHT", _
                                               "DIM"}
    Public Overloads Shared Function ToElementType(ByVal iAbapValue As String) As QDeElementType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mElementType, iAbapValue), QDeElementType)
    End Function

    ''' <summary>
    ''' Valid values run from 0 to 17.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeElementType) As String
        Return mElementType(iValue)
    End Function

    ''' <summary>
    ''' Digit codes are shifted by one because "" holds 0: "0" reads as 1 and "9" as 10, so a
    ''' code is not the enum's number.
    ''' </summary>
    Private Shared mScalingFactor() As String = {"", _
                                                 "0", _
                                                 "1", _
                                                 "2", _
                                                 "3", _
                                                 "4", _
                                                 "5", _
                                                 "6", _
                                                 "7", _
                                                 "8", _
                                                 "9"}
    ''' <summary>
    ''' Each code is a single digit character, so "10" or " 5" read as -1, and value 10 writes "9".
    ''' </summary>
    Public Overloads Shared Function ToScalingFactor(ByVal iAbapValue As String) As QDeScalingFactor
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mScalingFactor, iAbapValue), QDeScalingFactor)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeScalingFactor) As String
        Return mScalingFactor(iValue)
    End Function

    ''' <summary>
    ''' Same shift by one as mScalingFactor: "0" reads as 1.
    ''' </summary>
    Private Shared mNumberPrecision() As String = {"", _
                                                   "0", _
                                                   "1", _
                                                   "2", _
                                                   "3", _
                                                   "4", _
                                                   "5", _
                                                   "6", _
                                                   "7", _
                                                   "8", _
                                                   "9"}
    ''' <summary>
    ''' Same mapping as ToScalingFactor, but with its own copy of the table, so changing one table
    ''' leaves the other unchanged.
    ''' </summary>
    Public Overloads Shared Function ToNumberPrecision(ByVal iAbapValue As String) As QDeNumberPrecision
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mNumberPrecision, iAbapValue), QDeNumberPrecision)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeNumberPrecision) As String
        Return mNumberPrecision(iValue)
    End Function

    ''' <summary>
    ''' Same shift by one: "3" reads as 4.
    ''' </summary>
    Private Shared mFormulaCollision() As String = {"", _
                                                    "0", _
                                                    "1", _
                                                    "2", _
                                                    "3"}
    ''' <summary>
    ''' Only "", "0", "1", "2" and "3" are known, so "4" reads as -1.
    ''' </summary>
    Public Overloads Shared Function ToFormulaCollision(ByVal iAbapValue As String) As QDeFormulaCollision
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mFormulaCollision, iAbapValue), QDeFormulaCollision)
    End Function

    ''' <summary>
    ''' Values 0 to 4 are valid, and 4 writes "3".
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeFormulaCollision) As String
        Return mFormulaCollision(iValue)
    End Function

    ''' <summary>
    ''' "Y" is 1 and "X" is 2; lower-case letters read as -1.
    ''' </summary>
    Private Shared mHidden() As String = {"", _
                                          "Y", _
                                          "X"}
    ''' <summary>
    ''' Nothing and "" read as 0, which writes back as an empty string rather than as "Y" or "X".
    ''' </summary>
    Public Overloads Shared Function ToHidden(ByVal iAbapValue As String) As QDeHidden
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mHidden, iAbapValue), QDeHidden)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeHidden) As String
        Return mHidden(iValue)
    End Function

    ''' <summary>
    ''' Seven entries, 0 to 6: "B" is 1 and "I" is 6.
    ''' </summary>
    Private Shared mOperandFlag() As String = {"", _
                                               "B", _
                                               "K", _
                                               "H", _
                                               "C", _
                                               "V", _
                                               "I"}
    Public Overloads Shared Function ToOperandFlag(ByVal iAbapValue As String) As QDeOperandFlag
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mOperandFlag, iAbapValue), QDeOperandFlag)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeOperandFlag) As String
        Return mOperandFlag(iValue)
    End Function

    ''' <summary>
    ''' Val skips spaces anywhere in the text, so " 1 2" reads as 12.
    ''' </summary>
    Public Overloads Shared Function ToVariableType(ByVal iAbapValue As String) As QDeVariableType
        Return CType(Val(iAbapValue), QDeVariableType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeVariableType) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Val also reads the &amp;H and &amp;O prefixes, so "&amp;H10" gives 16.
    ''' </summary>
    Public Overloads Shared Function ToProcessingType(ByVal iAbapValue As String) As QDeProcessingType
        Return CType(Val(iAbapValue), QDeProcessingType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeProcessingType) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Seven entries, 0 to 6: "P" is 1 and "M" is 6. "I" reads as 2 here, while ToOperandFlag reads
    ''' it as 6.
    ''' </summary>
    Private Shared mParameterSelection() As String = {"", _
                                                      "P", _
                                                      "I", _
                                                      "S", _
                                                      "Q", _
                                                      "T", _
                                                      "M"}
    Public Overloads Shared Function ToParameterSelection(ByVal iAbapValue As String) As QDeParameterSelection
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mParameterSelection, iAbapValue), QDeParameterSelection)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeParameterSelection) As String
        Return mParameterSelection(iValue)
    End Function

    ''' <summary>
    ''' A leading minus is kept, so "-1" reads as -1 and is passed to the enum unchecked.
    ''' </summary>
    Public Overloads Shared Function ToEntryType(ByVal iAbapValue As String) As QDeEntryType
        Return CType(Val(iAbapValue), QDeEntryType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeEntryType) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Val accepts an exponent, so "1E1" reads as 10.
    ''' </summary>
    Public Overloads Shared Function ToReplaceSource(ByVal iAbapValue As String) As QDeReplaceSource
        Return CType(Val(iAbapValue), QDeReplaceSource)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeReplaceSource) As String
        Return CStr(Val(iValue))
    End Function

    Public Overloads Shared Function ToReplaceBy(ByVal iAbapValue As String) As QDeReplaceBy
        Return CType(Val(iAbapValue), QDeReplaceBy)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeReplaceBy) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Text that starts with a letter gives 0, so "X1" reads as 0 rather than failing.
    ''' </summary>
    Public Overloads Shared Function ToDimensionSign(ByVal iAbapValue As String) As QDeDimensionSign
        Return CType(Val(iAbapValue), QDeDimensionSign)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeDimensionSign) As String
        Return CStr(Val(iValue))
    End Function

    Public Overloads Shared Function ToResultPosition(ByVal iAbapValue As String) As QDeResultPosition
        Return CType(Val(iAbapValue), QDeResultPosition)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeResultPosition) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Blank or Nothing text gives 0, the same value as "0".
    ''' </summary>
    Public Overloads Shared Function ToSignPresentation(ByVal iAbapValue As String) As QDeSignPresentation
        Return CType(Val(iAbapValue), QDeSignPresentation)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSignPresentation) As String
        Return CStr(Val(iValue))
    End Function

    Public Overloads Shared Function ToSuppressZeros(ByVal iAbapValue As String) As QDeSuppressZeros
        Return CType(Val(iAbapValue), QDeSuppressZeros)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSuppressZeros) As String
        Return CStr(Val(iValue))
    End Function

    Public Overloads Shared Function ToAxis(ByVal iAbapValue As String) As QDeAxis
        Return CType(Val(iAbapValue), QDeAxis)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeAxis) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Position 0 holds "NIL", not "", so "" or Nothing reads as -1 and value 0 writes "NIL".
    ''' </summary>
    Private Shared mLayoutType() As String = {"NIL", _
                                              "ROW", _
                                              "COL", _
                                              "CEL", _
                                              "AGG", _
                                              "FIX", _
                                              "REP", _
                                              "VAR", _
                                              "FLT", _
                                              "ATR", _
                                              "QVR", _
                                              "EXC", _
                                              "CON", _
                                              "DYN", _
                                              "PRO", _
                                              "WUS"}
    ''' <summary>
    ''' The Nothing replacement does not change the result here: "" is not in the table and still
    ''' gives -1.
    ''' </summary>
    Public Overloads Shared Function ToLayoutType(ByVal iAbapValue As String) As QDeLayoutType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mLayoutType, iAbapValue), QDeLayoutType)
    End Function

    ''' <summary>
    ''' Value 0 writes "NIL" and 15 writes "WUS". A value read as -1 from empty text cannot be
    ''' written back.
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeLayoutType) As String
        Return mLayoutType(iValue)
    End Function

    ''' <summary>
    ''' "0" is the last entry, at 12, not at 0; "2" reads as 6.
    ''' </summary>
    Private Shared mLocalAggregationType() As String = {"", _
                                                        "C", _
                                                        "G", _
                                                        "R", _
                                                        "S", _
                                                        "O", _
                                                        "2", _
                                                        "3", _
                                                        "4", _
                                                        "5", _
                                                        "6", _
                                                        "7", _
                                                        "0"}
    ''' <summary>
    ''' Letters come first, "C" as 1 up to "O" as 5, then the digit codes "2" to "7" as 6 to 11. "1"
    ''' is not in the table and reads as -1.
    ''' </summary>
    Public Overloads Shared Function ToLocalAggregationType(ByVal iAbapValue As String) As QDeLocalAggregationType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mLocalAggregationType, iAbapValue), QDeLocalAggregationType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeLocalAggregationType) As String
        Return mLocalAggregationType(iValue)
    End Function

    Public Overloads Shared Function ToCellType(ByVal iAbapValue As String) As QDeCellType
        Return CType(Val(iAbapValue), QDeCellType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeCellType) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' Four entries: "L" is 1, "C" is 2 and "E" is 3.
    ''' </summary>
    Private Shared mDrillstate() As String = {"", _
                                              "L", _
                                              "C", _
                                              "E"}
    Public Overloads Shared Function ToDrillstate(ByVal iAbapValue As String) As QDeDrillstate
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mDrillstate, iAbapValue), QDeDrillstate)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeDrillstate) As String
        Return mDrillstate(iValue)
    End Function

    ''' <summary>
    ''' "D" is at 0 and "" at 1: an empty code reads as 1, and value 0 writes "D".
    ''' </summary>
    Private Shared mDisplayResult() As String = {"D", _
                                                 "", _
                                                 "C", _
                                                 "U"}
    ''' <summary>
    ''' Here the Nothing replacement maps Nothing to 1, the position of "", not to 0.
    ''' </summary>
    Public Overloads Shared Function ToDisplayResult(ByVal iAbapValue As String) As QDeDisplayResult
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mDisplayResult, iAbapValue), QDeDisplayResult)
    End Function

    ''' <summary>
    ''' Value 1 writes an empty string, and value 0 writes "D".
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeDisplayResult) As String
        Return mDisplayResult(iValue)
    End Function

    ''' <summary>
    ''' Shares its first letters with mLocalAggregationType, at the same positions 1 to 3, but is a
    ''' separate table: "S" reads as -1 here and as 4 there.
    ''' </summary>
    Private Shared mNormalizationType() As String = {"", _
                                                     "C", _
                                                     "G", _
                                                     "R"}
    Public Overloads Shared Function ToNormalizationType(ByVal iAbapValue As String) As QDeNormalizationType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mNormalizationType, iAbapValue), QDeNormalizationType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeNormalizationType) As String
        Return mNormalizationType(iValue)
    End Function

    Public Overloads Shared Function ToThreeState(ByVal iAbapValue As String) As QDeThreeState
        Return CType(Val(iAbapValue), QDeThreeState)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeThreeState) As String
        Return CStr(Val(iValue))
    End Function

    Private Shared mSortDirection() As String = {"", _
                                                 "A", _
                                                 "D"}
    ''' <summary>
    ''' "A" reads as 1 and "D" as 2; lower case gives -1.
    ''' </summary>
    Public Overloads Shared Function ToSortDirection(ByVal iAbapValue As String) As QDeSortDirection
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mSortDirection, iAbapValue), QDeSortDirection)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSortDirection) As String
        Return mSortDirection(iValue)
    End Function

    Private Shared mSortBy() As String = {"", _
                                          "K", _
                                          "T"}
    ''' <summary>
    ''' "K" reads as 1 and "T" as 2, and Nothing or "" read as 0.
    ''' </summary>
    Public Overloads Shared Function ToSortBy(ByVal iAbapValue As String) As QDeSortBy
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mSortBy, iAbapValue), QDeSortBy)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSortBy) As String
        Return mSortBy(iValue)
    End Function

    Public Overloads Shared Function ToSelectionObjectType(ByVal iAbapValue As String) As QDeSelectionObjectType
        Return CType(Val(iAbapValue), QDeSelectionObjectType)
    End Function

    Public Overloads Shared Function ToAbap(ByVal iValue As QDeSelectionObjectType) As String
        Return CStr(Val(iValue))
    End Function

    ''' <summary>
    ''' No "" entry: "S" is 0, and an empty or Nothing code reads as -1.
    ''' </summary>
    Private Shared mErrorType() As String = {"S", _
                                             "I", _
                                             "W", _
                                             "E", _
                                             "A"}
    ''' <summary>
    ''' Nothing is replaced by "" as elsewhere, but it still reads as -1 because no entry is empty.
    ''' "E" reads as 3 here, while ToSign reads it as 2.
    ''' </summary>
    Public Overloads Shared Function ToErrorType(ByVal iAbapValue As String) As QDeErrorType
        If iAbapValue Is Nothing Then iAbapValue = ""
        Return CType(Array.IndexOf(mErrorType, iAbapValue), QDeErrorType)
    End Function

    ''' <summary>
    ''' Valid values run from 0 to 4: 0 writes "S" and 4 writes "A".
    ''' </summary>
    Public Overloads Shared Function ToAbap(ByVal iValue As QDeErrorType) As String
        Return mErrorType(iValue)
    End Function
End Class ' QDgEnum
