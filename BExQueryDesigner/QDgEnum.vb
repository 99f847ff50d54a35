Imports System.Globalization
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.selector.api

''' <summary>
''' Methods to convert enumeration values of enum class in query designer model to abap
''' values and vice versa.
''' Methods to convert values not in enum form in query designer model to abap
''' values and vice versa.
''' </summary>
''' <remarks></remarks>
Friend Class QDgEnum

#Region "Internal state"
    ' Names are chosen to be the same as the corresponding ones in query designer model
    ' Array values are errand boys to map the values into abap enumerations
    ' The Abap constants are defined there.
    Private Shared mInfoObjectTypes As String() = {"", "CHA", "KYF", "TIM", "DPA", "VER", _
                                         "UNI", "ATR", "MTA", "STR", "CKF", "RKF", "VAR"}

    ''' <summary>
    ''' In each table below, the array index is the integer value of the matching QDe enum
    ''' member. Inserting, removing or reordering an entry shifts every later value.
    ''' Array.IndexOf returns the first match, so a duplicate code would make its later slot
    ''' unreachable.
    ''' </summary>
    Private Shared mSign As String() = {"", "I", "E"}

    Private Shared mOpt As String() = {"", "EQ", "NE", "BT", "NB", "LT", "LE", "GT", "GE", "CP", "NP", _
                                        "AL", "AG", "NA", "HL", "TC", "BC", "TP", "BP", "TS", "BS"}

    Private Shared mAggregationType As String() = {"", "SUM", "MAX", "MIN", "NO1", "NO2", "NOP", "AVG", _
                                 "AV0", "AV1", "AV2", "CNT", "CN0", "FIR", "LAS", "STD", "VAR"}

    Private Shared mKeyFigureType As String() = {"", "AMO", "QUA", "NUM", "INT", "FLO", "DAT", "TIM"}

    Private Shared mInternalAbapType As String() = {"", "C", "D", "F", "N", "P", "S", "T", "V", "X"}

    Private Shared mElementType As String() = {"", "REP", "STR", "SEL", "CKF", "RKF", "VAR", _
                                               "SOB", "FML", "ATR", "FLT", "CON", "EXC", _
                                               "CHA", "CEL", "STM", "SHT", "DIM", "STI", "CEI"}

    ''' <summary>
    ''' The converters subtract 1 from the index here, so "" reads as -1 and each digit reads as
    ''' its own value. For example, "3" sits at index 4 and reads as 3. An unknown code reads as
    ''' -2.
    ''' </summary>
    Private Shared mScalingFactor As String() = {"", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

    ''' <summary>
    ''' Same offset as the scaling table: "" reads as -1, "0" to "9" read as 0 to 9, and an
    ''' unknown code reads as -2.
    ''' </summary>
    Private Shared mDecimalPlaces As String() = {"", "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}

    Private Shared mFormulaCollision As String() = {"", "0", "1", "2", "3"}

    ''' <summary>
    ''' Lookups on this table subtract 1 from the index and ToAbap adds it back. So "-" reads as
    ''' -1, blank as 0, "Y" as 1 and "X" as 2. An unknown code reads as -2.
    ''' </summary>
    Private Shared mHidden As String() = {"-", "", "Y", "X"}

    Private Shared mOperandFlag As String() = {"", "B", "K", "H", "C", "V", "I", "O", "T"}

    ''' <summary>
    ''' Unlike most tables, this one has no blank entry; "NIL" holds value 0.
    ''' </summary>
    Private Shared mAreaType As String() = {"NIL", "ROW", "COL", "CEL", "AGG", "FIX", "REP", _
                "VAR", "FLT", "ATR", "QVR", "EXC", "CON", "DYN", "ERR", "SHT", "SOB", "DOC", _
                "I01", "I02", "I03", "I04", "I05", "I06", "I07", "I08", "I09", "I10", "I11", _
                "I12", "I13", "I14", "I15", "I16"}

    ''' <summary>
    ''' The order is not alphabetic, and "0" is last at index 12. For example, "2" reads as 6
    ''' and "7" reads as 11. Any new code must go where the matching enum value expects it.
    ''' </summary>
    Private Shared mLocalAggregationType As String() = {"", "C", "G", "R", "S", "O", "2", "3", "4", "5", "6", "7", "0"}

    Private Shared mDrillstate As String() = {"", "L", "C", "E"}

    ''' <summary>
    ''' "D" is at index 0, so blank text reads as enum value 1, not 0. Enum value 0 is written
    ''' back as "D".
    ''' </summary>
    Private Shared mDisplayResult As String() = {"D", "", "C", "U"}

    Private Shared mNormalizationType As String() = {"", "C", "G", "R"}

    Private Shared mSortDirection As String() = {"", "A", "D"}

    Private Shared mSortBy As String() = {"", "K", "T"}

    ''' <summary>
    ''' Unlike most tables, this one has no blank entry.
    ''' </summary>
    Private Shared mErrorType As String() = {"S", "I", "W", "E", "A"}

    ''' <summary>
    ''' The private constructor prevents instances; every member is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

#Region "Conversion methods"
    ''' <summary>
    ''' Convert the Abap representation of a boolean type that represents 'yes' or 'no'.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of boolean type (false: " ", true: "
    ''' X ")</param>
    ''' <returns>corresponding boolean value of given abap value</returns>
    ''' <remarks>The value is true if the "Abap boolean" is x, otherwise it is false</remarks>
    Public Shared Function ToBoolean(ByVal iAbapValue As String) As Boolean

        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        ' Any text that is not blank after trimming counts as true; the value is not compared
        ' to "X". Both " " and "" read as false.
        Return (iAbapValue.Trim <> "")
    End Function

    ''' <summary>
    ''' Create the Abap representation of a boolean type that represents 'yes' or 'no'.
    ''' </summary>
    ''' <param name="iValue">boolean value to be converted</param>
    ''' <returns>Abap representation of given boolean value (false: " ", true: " X ")</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As Boolean) As String
        ' False is written as a single space, not an empty string; ToBoolean trims, so either
        ' reads back as false. IIf returns Object, so the result has to be cast to String.
        Return CType(IIf(iValue, "X", " "), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an integer value
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an integer value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToInteger(ByVal iAbapValue As String) As Integer

        ' In Visual Basic, comparing a string with "" is also true for Nothing, so both return
        ' 0, the same as "0". Text made only of spaces is not "" and reaches Parse, which
        ' throws FormatException.
        If iAbapValue = "" Then
            Return Nothing
        Else
            ' AllowTrailingSign accepts the "42-" form that ToAbap(Integer) writes and reads
            ' it as -42. Non-numeric text throws FormatException, and values outside the
            ' Integer range throw OverflowException. Parse uses the current culture's sign
            ' symbols.
            Return Integer.Parse(iAbapValue, NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite _
                                 Or NumberStyles.AllowLeadingSign Or NumberStyles.AllowTrailingSign)
        End If
    End Function

    ''' <summary>
    ''' Create the Abap representation of an integer value
    ''' </summary>
    ''' <param name="iValue">integer value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As Integer) As String
        ' The second section formats negatives with a trailing minus instead of a leading one.
        ' So 42 gives "42", -42 gives "42-" and 0 gives "0". No leading zeros are added.
        Return iValue.ToString("#########0;#########0-")
    End Function

    ''' <summary>
    ''' Create the Abap representation of an integer value
    ''' </summary>
    ''' <param name="iValue">integer value to be converted</param>
    ''' <param name="iDigits">total length of the Abap representation
    ''' (without minus sign)</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As Integer, ByVal iDigits As Integer) As String
        ' PadLeft only adds zeros and never truncates. For example, 42 with 5 digits gives
        ' "00042", and a value already longer than iDigits is returned as it is.
        Return ToAbap(iValue).PadLeft(iDigits, CChar("0"))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of a date value
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of a date value</param>
    ''' <returns>corresponding date value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToDate(ByVal iAbapValue As String) As Date
        Dim abapValue As String = ""
        ' CDate(Nothing) is the first day of year 1, which equals Date.MinValue. The fields
        ' below are added to it as offsets.
        Dim lDate As Date = CDate(Nothing)

        If iAbapValue IsNot Nothing Then
            abapValue = iAbapValue.Trim
        End If

        If abapValue <> "" Then
            ' An all-zero date reads as Date.MinValue. ToAbap(Date) writes MinValue as "", so
            ' this value comes back blank rather than as "00000000".
            If abapValue = "00000000" Then
                Return lDate
            End If

            ' Only exactly eight characters after trimming are parsed as year, month and day.
            If abapValue.Length = 8 Then
                ' Each field is added as count minus 1 to the start value. For example, month
                ' 03 adds 2 months and day 15 adds 14 days. Val yields 0 for non-digit text,
                ' which becomes an offset of -1, and a year of 0000 makes AddYears throw
                ' ArgumentOutOfRangeException.
                lDate = lDate.AddYears(CInt(Val(abapValue.Substring(0, 4))) - 1)
                lDate = lDate.AddMonths(CInt(Val(abapValue.Substring(4, 2))) - 1)
                ' Days are not range-checked. A day past the end of the month rolls into the
                ' next month, because the value is added rather than validated.
                lDate = lDate.AddDays(CInt(Val(abapValue.Substring(6, 2))) - 1)
            Else
                ' No field is parsed on this path, so if the call returns, the result is the
                ' default date.
                Log.Trace.Fail("Could not convert given date value", "")
            End If
        End If

        Return lDate
    End Function

    ''' <summary>
    ''' Create the Abap representation of a date value
    ''' </summary>
    ''' <param name="iValue">date value to be converted</param>
    ''' <returns>Abap representation of given date value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As Date) As String
        ' Date.MinValue and Date.MaxValue both mean "no date" and are written as blank. Any
        ' time-of-day part is dropped by the format below.
        If iValue = Date.MinValue Or iValue = Date.MaxValue Then
            Return ""
        Else
            ' MM is the month; mm would be minutes. The result is eight digits in year, month,
            ' day order.
            Return String.Format("{0:yyyy}{0:MM}{0:dd}", iValue)
        End If
    End Function

    ''' <summary>
    ''' Convert the Abap representation of a time value
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of a time value</param>
    ''' <returns>corresponding time value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToTime(ByVal iAbapValue As String) As TimeSpan
        Dim abapValue As String = ""
        Dim lTime As TimeSpan = TimeSpan.Zero

        If iAbapValue IsNot Nothing Then
            abapValue = iAbapValue.Trim
        End If

        ' The empty Then branch keeps TimeSpan.Zero for blank and all-zero input.
        If abapValue = "" Or abapValue = "000000" Then
        Else
            If abapValue.Length = 6 Then
                ' For example, "143005" gives 14 hours 30 minutes 5 seconds. The pairs are not
                ' range-checked, so "000075" gives 1 minute 15 seconds. CDbl throws
                ' InvalidCastException on a non-numeric pair.
                lTime = TimeSpan.FromHours(CDbl(abapValue.Substring(0, 2))) _
                           + TimeSpan.FromMinutes(CDbl(abapValue.Substring(2, 2))) _
                           + TimeSpan.FromSeconds(CDbl(abapValue.Substring(4, 2)))
            Else
                ' Nothing is parsed on this path, so if the call returns, the result is
                ' TimeSpan.Zero.
                Log.Trace.Fail("Could not convert given time value", "")
            End If
        End If

        Return lTime
    End Function

    ''' <summary>
    ''' Create the Abap representation of a time value
    ''' </summary>
    ''' <param name="iValue">time value to be converted</param>
    ''' <returns>Abap representation of given time value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As TimeSpan) As String
        ' Zero is written as blank, so midnight comes back as "" rather than "000000".
        ' MinValue and MaxValue are also treated as "no time".
        If iValue = TimeSpan.Zero Or iValue = TimeSpan.MinValue Or iValue = TimeSpan.MaxValue Then
            Return ""
        Else
            ' Only the hour, minute and second components are written; days and fractions of a
            ' second are dropped. For example, one day and two hours gives "020000".
            Return String.Format("{0:d2}{1:d2}{2:d2}", iValue.Hours, iValue.Minutes, iValue.Seconds)
        End If
    End Function

#End Region

#Region "Enum conversions"

    ''' <summary>
    ''' Convert boolean value to corresponding enum value
    ''' </summary>
    ''' <param name="iBoolean">boolean value representing a 'yes' or 'no' value</param>
    ''' <returns>Yes: if iBoolean is true; No: if iBoolean is false</returns>
    ''' <remarks></remarks>
    Public Shared Function ToCommandAllowed(ByVal iBoolean As Boolean) As QDeCommandAllowed
        If iBoolean Then
            Return QDeCommandAllowed.Yes
        Else
            Return QDeCommandAllowed.No
        End If
    End Function

    ''' <summary>
    ''' Convert boolean value to corresponding enum value
    ''' </summary>
    ''' <param name="iBoolean">boolean value representing an 'open' or 'close' value</param>
    ''' <returns>Open: if iBoolean is true; Close: if iBoolean is false</returns>
    ''' <remarks></remarks>
    Public Shared Function ToViewOpenMode(ByVal iBoolean As Boolean) As QDeViewOpenMode
        If iBoolean Then
            Return QDeViewOpenMode.Open
        Else
            Return QDeViewOpenMode.Close
        End If
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAccess(ByVal iAbapValue As String) As QDeAccess
        ' Val reads the leading number and yields 0 when there is none. Blank or non-numeric
        ' text therefore maps to enum value 0 instead of failing.
        Return CType(Val(iAbapValue), QDeAccess)
    End Function


    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToInfoObjectType(ByVal iAbapValue As String) As QDeInfoObjectType
        ' Nothing is mapped to "" so it matches the blank entry at index 0. Searching the
        ' table for Nothing itself would find no entry.
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        ' The match is exact and case-sensitive, and the input is not trimmed, so padded text
        ' does not match. Unknown text gives -1, which is not a table index; passing that
        ' value back to ToAbap throws IndexOutOfRangeException.
        Return CType(Array.IndexOf(mInfoObjectTypes, iAbapValue), QDeInfoObjectType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeInfoObjectType) As String
        ' The enum value is used directly as the table index. Any value outside the table
        ' throws IndexOutOfRangeException, including the -1 that the lookups return for
        ' unknown text.
        Return mInfoObjectTypes(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSign(ByVal iAbapValue As String) As QDeSign

        If iAbapValue Is Nothing Then
            ' Missing text defaults to "I", so a null or blank sign reads as Include (index
            ' 1), never as value 0.
            iAbapValue = "I"
        End If

        If iAbapValue = "" Then
            iAbapValue = "I"
        End If

        ' Text other than "", "I" or "E" gives -1; for example, lowercase "i" does not match.
        Return CType(Array.IndexOf(mSign, iAbapValue), QDeSign)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeSign) As String
        ' Value 0 writes the blank entry, although ToSign never returns 0 itself.
        Return mSign(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Create the Selector-API enum representation of an integer value.
    ''' </summary>
    ''' <param name="iSign">integer value to be converted</param>
    ''' <returns>Selector-API enum representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSelTSignType(ByVal iSign As QDeSign) As SELTSignType
        ' Any sign other than Include or Exclude leaves SELTSignType value 0.
        Dim selTSign As SELTSignType = CType(0, SELTSignType)
        If iSign = QDeSign.Include Then
            selTSign = SELTSignType.Include
        ElseIf iSign = QDeSign.Exclude Then
            selTSign = SELTSignType.Exclude
        End If

        Return selTSign
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToOpt(ByVal iAbapValue As String) As QDeOpt

        If iAbapValue Is Nothing Then
            ' Missing text defaults to "EQ", so a null or blank operator reads as index 1.
            iAbapValue = "EQ"
        End If

        If iAbapValue = "" Then
            iAbapValue = "EQ"
        End If

        Return CType(Array.IndexOf(mOpt, iAbapValue), QDeOpt)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeOpt) As String
        Return mOpt(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Create the Selector-API enum representation of an integer value.
    ''' </summary>
    ''' <param name="iOperator">integer value to be converted</param>
    ''' <returns>Selector-API enum representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSelTOperatorType(ByVal iOperator As QDeOpt) As SELTOperatorType
        ' Only the nine operators tested below are mapped. Every other QDeOpt value gives
        ' SELTOperatorType value 0.
        Dim selTOperator As SELTOperatorType = CType(0, SELTOperatorType)

        If iOperator = QDeOpt.Equal Then
            selTOperator = SELTOperatorType.Equal
        ElseIf iOperator = QDeOpt.NotEqual Then
            selTOperator = SELTOperatorType.NotEqual
        ElseIf iOperator = QDeOpt.Greater Then
            selTOperator = SELTOperatorType.Greater
        ElseIf iOperator = QDeOpt.GreaterEqual Then
            selTOperator = SELTOperatorType.GreaterEqual
        ElseIf iOperator = QDeOpt.Less Then
            selTOperator = SELTOperatorType.Less
        ElseIf iOperator = QDeOpt.LessEqual Then
            selTOperator = SELTOperatorType.LessEqual
        ElseIf iOperator = QDeOpt.Between Then
            selTOperator = SELTOperatorType.Between
        ElseIf iOperator = QDeOpt.NotBetween Then
            selTOperator = SELTOperatorType.NotBetween
        ElseIf iOperator = QDeOpt.Pattern Then
            selTOperator = SELTOperatorType.Pattern
        End If

        Return selTOperator
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToLowHighFlag(ByVal iAbapValue As String) As QDeLowHighFlag
        ' For strings, "= Nothing" is also true for "", so both end up as "". Val("") is 0, so
        ' blank text reads as enum value 0.
        If iAbapValue = Nothing Then
            iAbapValue = ""
        End If

        Return CType(Val(iAbapValue), QDeLowHighFlag)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeLowHighFlag) As String
        ' CStr writes negatives with a leading minus, unlike ToAbap(Integer), which writes a
        ' trailing one.
        Return CStr(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSelectionMode(ByVal iAbapValue As String) As QDeSelectionMode
        Return CType(Val(iAbapValue), QDeSelectionMode)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeSelectionMode) As String
        Return CStr(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSelectionType(ByVal iAbapValue As String) As QDeSelectionType
        ' Like the Val-based converters next to it, empty or non-numeric text reads as 0.
        Return CType(Val(iAbapValue), QDeSelectionType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeSelectionType) As String
        Return CStr(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToNavigationMode(ByVal iAbapValue As String) As QDeNavigationMode
        Return CType(Val(iAbapValue), QDeNavigationMode)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeNavigationMode) As String
        Return CStr(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAggregationType(ByVal iAbapValue As String) As QDeAggregationType
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mAggregationType, iAbapValue), QDeAggregationType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeAggregationType) As String
        Return mAggregationType(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToKeyFigureType(ByVal iAbapValue As String) As QDeKeyFigureType
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mKeyFigureType, iAbapValue), QDeKeyFigureType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeKeyFigureType) As String
        Return mKeyFigureType(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToInternalAbapType(ByVal iAbapValue As String) As QDeInternalAbapType
        ' Null is mapped to "" so it matches the blank entry at index 0.
        If iAbapValue Is Nothing Then iAbapValue = ""

        Return CType(Array.IndexOf(mInternalAbapType, iAbapValue), QDeInternalAbapType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeInternalAbapType) As String
        Return mInternalAbapType(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToCompoundState(ByVal iAbapValue As String) As QDeCompoundState
        Return CType(Val(iAbapValue), QDeCompoundState)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeCompoundState) As String
        ' Val returns the enum's number as a Double, and the cast gives its digits. For
        ' example, value 2 gives "2" and -1 gives "-1".
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToElementType(ByVal iAbapValue As String) As QDeElementType
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mElementType, iAbapValue), QDeElementType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeElementType) As String
        Return mElementType(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToScalingFactor(ByVal iAbapValue As String) As QDeScalingFactor
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        ' The index minus 1 is the enum value; see the offset note on mScalingFactor.
        Return CType(Array.IndexOf(mScalingFactor, iAbapValue) - 1, QDeScalingFactor)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeScalingFactor) As String
        ' Enum value -1 writes "", and values outside -1 to 9 throw IndexOutOfRangeException.
        Return mScalingFactor(CType(iValue, Integer) + 1)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToDecimalPlaces(ByVal iAbapValue As String) As QDeDecimalPlaces
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mDecimalPlaces, iAbapValue) - 1, QDeDecimalPlaces)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeDecimalPlaces) As String
        ' Enum value -1 writes "", and values outside -1 to 9 throw IndexOutOfRangeException.
        Return mDecimalPlaces(CType(iValue, Integer) + 1)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToFormulaCollision(ByVal iAbapValue As String) As QDeFormulaCollision

        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mFormulaCollision, iAbapValue), QDeFormulaCollision)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeFormulaCollision) As String
        Return mFormulaCollision(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToHidden(ByVal iAbapValue As String) As QDeHidden

        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        ' "-" at index 0 reads as -1, so the subtraction must stay in step with the +1 in
        ' ToAbap(QDeHidden).
        Return CType(Array.IndexOf(mHidden, iAbapValue) - 1, QDeHidden)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeHidden) As String
        ' Enum values -1 to 2 map to "-", "", "Y" and "X"; any other value throws
        ' IndexOutOfRangeException.
        Return mHidden(CType(iValue, Integer) + 1)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToOperandFlag(ByVal iAbapValue As String) As QDeOperandFlag

        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mOperandFlag, iAbapValue), QDeOperandFlag)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeOperandFlag) As String
        Return mOperandFlag(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToResultPosition(ByVal iAbapValue As String) As QDeResultPosition
        Return CType(Val(iAbapValue), QDeResultPosition)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeResultPosition) As String
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSignPresentation(ByVal iAbapValue As String) As QDeSignPresentation
        Return CType(Val(iAbapValue), QDeSignPresentation)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeSignPresentation) As String
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSuppressZeros(ByVal iAbapValue As String) As QDeSuppressZeros
        Return CType(Val(iAbapValue), QDeSuppressZeros)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeSuppressZeros) As String
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAxis(ByVal iAbapValue As String) As QDeAxis
        Return CType(Val(iAbapValue), QDeAxis)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeAxis) As String
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAreaType(ByVal iAbapValue As String) As QDeAreaType
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        ' This table has no blank entry; "NIL" is value 0, so blank or null text reads as -1.
        Return CType(Array.IndexOf(mAreaType, iAbapValue), QDeAreaType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeAreaType) As String
        Return mAreaType(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToLocalAggregationType(ByVal iAbapValue As String) As QDeLocalAggregationType
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mLocalAggregationType, iAbapValue), QDeLocalAggregationType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeLocalAggregationType) As String
        Return mLocalAggregationType(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToCellType(ByVal iAbapValue As String) As QDeCellType
        Return CType(Val(iAbapValue), QDeCellType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeCellType) As String
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToDrillstate(ByVal iAbapValue As String) As QDeDrillstate
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mDrillstate, iAbapValue), QDeDrillstate)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeDrillstate) As String
        Return mDrillstate(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToDisplayResult(ByVal iAbapValue As String) As QDeDisplayResult
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        ' Blank or null text reads as 1 because of the table order.
        Return CType(Array.IndexOf(mDisplayResult, iAbapValue), QDeDisplayResult)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeDisplayResult) As String
        Return mDisplayResult(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToNormalizationType(ByVal iAbapValue As String) As QDeNormalizationType
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mNormalizationType, iAbapValue), QDeNormalizationType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeNormalizationType) As String
        Return mNormalizationType(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToThreeState(ByVal iAbapValue As String) As QDeThreeState
        Return CType(Val(iAbapValue), QDeThreeState)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeThreeState) As String
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSortDirection(ByVal iAbapValue As String) As QDeSortDirection
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mSortDirection, iAbapValue), QDeSortDirection)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeSortDirection) As String
        Return mSortDirection(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSortBy(ByVal iAbapValue As String) As QDeSortBy
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        Return CType(Array.IndexOf(mSortBy, iAbapValue), QDeSortBy)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeSortBy) As String
        Return mSortBy(CType(iValue, Integer))
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding integer value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSelectionObjectType(ByVal iAbapValue As String) As QDeFilterType
        ' Val yields 0 for blank or non-numeric text.
        Return CType(Val(iAbapValue), QDeFilterType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation. Conversion assumes that the
    ''' Abap value is represented by the same integer value in Abap and QueryDesigner.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given integer value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeFilterType) As String
        Return CType(Val(iValue), String)
    End Function

    ''' <summary>
    ''' Convert the Abap representation of an enumeration value. 
    ''' </summary>
    ''' <param name="iAbapValue">Abap representation of an enumeration value</param>
    ''' <returns>corresponding enum value of given abap value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToErrorType(ByVal iAbapValue As String) As QDeMessageType
        If iAbapValue Is Nothing Then
            iAbapValue = ""
        End If

        ' This table has no blank entry; "S" is value 0, so blank or null text reads as -1.
        Return CType(Array.IndexOf(mErrorType, iAbapValue), QDeMessageType)
    End Function

    ''' <summary>
    ''' Convert an enumeration to its abap representation.
    ''' </summary>
    ''' <param name="iValue">enum value to be converted</param>
    ''' <returns>Abap representation of given enum value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToAbap(ByVal iValue As QDeMessageType) As String
        ' The -1 returned for blank text throws here if written back.
        Return mErrorType(CType(iValue, Integer))
    End Function

#End Region

#Region "Conversion methods for other simple types"

    ''' <summary>
    ''' Convert boolean value to corresponding CheckState enum value
    ''' </summary>
    ''' <param name="iBoolean">boolean value representing a check state</param>
    ''' <returns>Checked: if iBoolean is true; Unchecked: if iBoolean is false</returns>
    ''' <remarks></remarks>
    Public Shared Function ToCheckState(ByVal iBoolean As Boolean) As System.Windows.Forms.CheckState
        If iBoolean Then
            Return System.Windows.Forms.CheckState.Checked
        Else
            Return System.Windows.Forms.CheckState.Unchecked
        End If
    End Function

    ''' <summary>
    ''' Create the Selector-API enum representation for a VariableType value.
    ''' </summary>
    ''' <param name="iVariableType">QDeVariableType value to be converted</param>
    ''' <returns>SELTVariableType enum representation of given QDeVariableType value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToSELTVariableType(ByVal iVariableType As QDeVariableType) As SELTVariableType
        ' The local is not initialized, so an unmapped input returns value 0 after the failure
        ' is logged.
        Dim variableType As SELTVariableType

        Select Case iVariableType
            Case QDeVariableType.VariableText
                variableType = SELTVariableType.VariableText
            Case QDeVariableType.VariableText_ExitSAPOS
                variableType = SELTVariableType.VariableText_ExitSAPOS
            Case QDeVariableType.VariableText_InfoObjKey
                variableType = SELTVariableType.VariableText_InfoObjKey
            Case QDeVariableType.VariableSelection
                variableType = SELTVariableType.VariableSelection
            Case QDeVariableType.VariableSelection_ExitSAPOS
                variableType = SELTVariableType.VariableSelection_ExitSAPOS
            Case Else
                ' Each new QDeVariableType member needs a case here and in ToVariableType, or
                ' it falls through to value 0.
                Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() + "- variable type not supported", "")
        End Select

        Return variableType
    End Function

    ''' <summary>
    ''' Create the QDeVariableType enum representation for SELTVariableType value.
    ''' </summary>
    ''' <param name="iVariableType">SELTVariableType value to be converted</param>
    ''' <returns>QDeVariableType enum representation of given SELTVariableType value</returns>
    ''' <remarks></remarks>
    Public Shared Function ToVariableType(ByVal iVariableType As SELTVariableType) As QDeVariableType
        ' The local is not initialized, so an unmapped input returns value 0 after the failure
        ' is logged.
        Dim variableType As QDeVariableType

        Select Case iVariableType
            Case SELTVariableType.VariableText
                variableType = QDeVariableType.VariableText
            Case SELTVariableType.VariableText_ExitSAPOS
                variableType = QDeVariableType.VariableText_ExitSAPOS
            Case SELTVariableType.VariableText_InfoObjKey
                variableType = QDeVariableType.VariableText_InfoObjKey
            Case SELTVariableType.VariableSelection
                variableType = QDeVariableType.VariableSelection
            Case SELTVariableType.VariableSelection_ExitSAPOS
                variableType = QDeVariableType.VariableSelection_ExitSAPOS
            Case Else
                Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() + "- variable type not supported", "")
        End Select

        Return variableType
    End Function

#End Region
End Class
