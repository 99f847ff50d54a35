' Converts between string forms used by an ABAP back end and .NET values: timestamps, zero-padded
' NUMC numbers, flag strings, typed values and colors in HTML notation. All members are shared and
' independent of each other. In the color helpers, every hex form goes through ColorFromRGB, and
' SafeHTMLColor chains ColorToHTMLColor into ParseColor. Several conversions return a fallback
' value (the default Date, DBNull or Color.Empty) instead of throwing.
Imports System.Drawing
Imports System.Globalization
Imports System.Drawing.Drawing2D

Public Class BExTypeConversions
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Global conversion function for timestamps in ABAP format
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function DateTimeFromABAPUTC(ByVal iStringUTC As String) As Date
        ' Reads fixed positions: characters 0–3 are the year, 4–5 the month, 6–7 the day, 8–9 the
        ' hour and 10–11 the minute. Seconds become 0, and anything after the twelfth character is
        ' ignored. A string that is too short, not numeric or an impossible date is logged, and
        ' the default Date value is returned.
        Try
            Dim year As Integer
            Dim month As Integer
            Dim day As Integer
            Dim hour As Integer
            Dim minute As Integer
            year = Integer.Parse(iStringUTC.Substring(0, 4))
            month = Integer.Parse(iStringUTC.Substring(4, 2))
            day = Integer.Parse(iStringUTC.Substring(6, 2))
            hour = Integer.Parse(iStringUTC.Substring(8, 2))
            minute = Integer.Parse(iStringUTC.Substring(10, 2))
            Return New Date(year, month, day, hour, minute, 0, 0)
        Catch e As Exception
            BExTrace.WriteException("Conversion of ABAPTimestamp failed : " & iStringUTC, e)
            Return Nothing
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Converts integer into a NUMC type ABAP format string of variable length
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function IntToNumc(ByVal iInt As Integer, Optional ByVal iNoDigits As Integer = 3) As String

        ' Pads with leading zeros to exactly iNoDigits characters: with the default of 3, 42 gives
        ' "042", 123 is returned as is, and 1234 throws.
        Dim s As String = iInt.ToString
        If s.Length = iNoDigits Then
            Return s
        End If
        If s.Length < iNoDigits Then
            Return (New String("0"c, iNoDigits - s.Length)) & s

        Else
            Throw New Exception("Int does not fit NUMC")
        End If
    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Generic parsing of CF values from string to the requested CLR type
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Shared Function ParseType(ByVal iType As Type, ByVal iVal As String) As Object
        ' Only Integer, Boolean and String targets are converted. Null input or a parse failure,
        ' such as "yes" for Boolean, gives DBNull.
        Try
            If iVal Is Nothing Then
                Return System.Convert.DBNull
            End If

            If iType Is GetType(Integer) Then
                Return Integer.Parse(iVal)
            End If
            If iType Is GetType(Boolean) Then
                Return Boolean.Parse(iVal)
            End If
            If iType Is GetType(String) Then
                Return iVal
            End If
        
        Catch e As Exception
            Return System.Convert.DBNull
        End Try
    End Function

    Public Shared Function StringToBool(ByVal iString As String) As Boolean
        ' In Visual Basic a Nothing string compares equal to String.Empty, so null and empty both
        ' give False.
        If iString = String.Empty Then
            Return False
        End If

        ' The first character alone decides for X, x, 1, 0 and space, so "x123" is True and "0abc"
        ' is False. Any other start is True only when the whole string is "true" in any letter
        ' case, so "Yes" is False.
        Select Case iString.Chars(0)
            Case "X"c, "x"c, "1"c
                Return True
        End Select
        If iString.Chars(0) = "0"c OrElse iString.Chars(0) = " "c Then
            Return False

        Else
            If iString.ToLower = "true" Then
                Return True

            Else
                Return False
            End If
        End If
        
    End Function

    Public Shared Function StringToBoolOrDBNULL(ByVal iString As String) As Object
        ' Same rules as StringToBool, except that null or empty input gives DBNull.Value, which
        ' keeps an unset flag distinct from False.
        If iString = String.Empty Then
            Return DBNull.Value
        Else
            Select Case iString.Chars(0)
                Case "X"c, "x"c, "1"c
                    Return True
            End Select
        End If

        If iString.Chars(0) = "0"c OrElse iString.Chars(0) = " "c Then
            Return False

        Else
            If iString.ToLower = "true" Then
                Return True

            Else
                Return False
            End If
        End If
    End Function


    Public Class ColorConversion

        ''' <summary>
        ''' Converts the specified color into HTML color representation
        ''' </summary>
        ''' <returns>
        ''' Named color or hex (#RRGGBB) value or Black if color is Empty
        ''' </returns>
        Public Shared Function ColorToHTMLColor(ByVal iColor As Color, Optional ByVal iAlwaysHex As Boolean = False) As String
            'Named colors (e.g. "green")
            If iColor.IsNamedColor And Not iAlwaysHex Then
                Return iColor.Name
            End If
            ' Alpha is dropped here, and each channel becomes two uppercase hex digits: R=0, G=85,
            ' B=0 gives "#005500".
            Return String.Format("#{0:X02}{1:X02}{2:X02}", _
                                    iColor.R, _
                                    iColor.G, _
                                    iColor.B _
                                    )
        End Function

        ''' <summary>
        ''' Parses the specified string into Color
        ''' </summary>
        ''' <param name="iColorString">
        ''' The string has to be formated either as a named color (e.g. "green", or "transparent") or
        ''' a RGB value (&amp;H005500, 0x005500 or #005500).
        ''' </param>
        ''' <returns>
        ''' The specified color
        ''' </returns>
        Public Shared Function ParseColor(ByVal iColorString As String) As Color
            ' Accepts the form Color.ToString gives a named color, so "Color [Red]" is reduced to
            ' "Red".
            If iColorString.StartsWith("Color [") AndAlso iColorString.EndsWith("]") Then
                iColorString = iColorString.Substring("Color [".Length)
                iColorString = iColorString.Substring(0, iColorString.Length - 1)
            End If
            ' The &H and 0x prefixes match in any case; the hex digits after them go to
            ' ColorFromRGB. Any other text is treated as a color name.
            If iColorString.ToLower.StartsWith("&h") Then
                Return ColorFromRGB(iColorString.Substring(2))
            ElseIf iColorString.ToLower.StartsWith("0x") Then
                Return ColorFromRGB(iColorString.Substring(2))
            ElseIf iColorString.StartsWith("#") Then
                Return ColorFromRGB(iColorString.Substring(1))
            Else
                Return Color.FromName(iColorString)
            End If
        End Function

        Public Shared Function SafeHTMLColor(ByVal iColor As Color) As Color
            ' Round trip through the HTML form, so the result is a named color or an opaque color
            ' and any alpha is lost.
            Return ParseColor(ColorToHTMLColor(iColor))
        End Function
        Public Shared Function ColorFromRGB(ByVal iStr As String) As Color
            Dim ret As Color
            Try
                ' The "FF" prefix makes the color opaque: "005500" becomes 0xFF005500, which is
                ' alpha 255, red 0, green 85, blue 0. Invalid digits, or more than six of them,
                ' end in a logged error and Color.Empty.
                ret = Color.FromArgb(Integer.Parse("FF" & iStr, NumberStyles.HexNumber))
            Catch e As Exception
                BExTrace.WriteException("$ illegal RGB format : " & iStr, e)
                ret = Color.Empty
            End Try
            Return ret
        End Function
    End Class
End Class
