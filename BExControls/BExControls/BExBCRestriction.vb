' Maps each restriction mode to a fixed set of allowed characters and uses that set to strip
' unwanted characters from strings. Three ValidChars overloads return the set: one for a TextBox,
' which can also switch the box's own CharacterCasing; one for a ComboBox; and one with no
' control, which is the one CleanseStr calls. CleanseStr first folds case for some modes, then
' keeps only the characters found in the set, in their original order. Nothing here checks where a
' character sits, so signs, dots or leading digits pass anywhere in the string.
Option Strict On
Option Explicit On

Namespace BExControls

    Public Class BExBCRestriction

        ''' <summary>
        ''' Returns the allowed set for the mode. When iUseNativeCasing is True, it also sets
        ''' iTextBox.CharacterCasing so the box itself converts typed letters. For modes listed
        ''' below, the table value wins over iValidChars even when iValidChars is given; unlisted
        ''' modes such as Charlist or Uppercase return iValidChars unchanged.
        ''' </summary>
        Public Overloads Shared Function ValidChars( _
            ByVal iTextBox As System.Windows.Forms.TextBox, _
            ByVal iRestrictionMode As IBExBCRestriction.BExBCRestrictionMode, _
            ByVal iUseNativeCasing As Boolean, _
            Optional ByVal iValidChars As String = Nothing) As String
            ' Assigning to the function name sets the return value, which stays iValidChars only
            ' if no Case below replaces it.
            ValidChars = iValidChars

            Select Case iRestrictionMode
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                    ' Casing is set only for modes that fold letters; Digits, Number, Integer,
                    ' DecimalNumber and HexNumber leave the box's casing as it was.
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Upper
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Upper
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Upper
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Upper
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/*?"
                Case IBExBCRestriction.BExBCRestrictionMode.Digits
                    ValidChars = "0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.Number
                    ValidChars = "-.0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.Integer
                    ValidChars = "-0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.DecimalNumber
                    ValidChars = "-.0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.HexNumber
                    ValidChars = "ABCDEF0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Upper
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                Case IBExBCRestriction.BExBCRestrictionMode.None
                    ' None gives an empty set rather than iValidChars, unlike the overload without
                    ' a control, which returns a non-empty iValidChars before reaching its table.
                    ValidChars = ""
                ' Lowercase only changes the box's casing and keeps iValidChars as the result.
                Case IBExBCRestriction.BExBCRestrictionMode.Lowercase
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Lower
                Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Lower
                    ValidChars = "abcdefghijklmnopqrstuvwxyz"
                Case IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09
                    ' Normal resets any Upper or Lower casing set earlier on the same box, since
                    ' this mode lets both cases through.
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Normal
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Escaped
                    If iUseNativeCasing Then iTextBox.CharacterCasing = CharacterCasing.Upper
                    ValidChars = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_()-+!%&/()=?\#;:,.*"
            End Select
        End Function

        ''' <summary>Returns the list of valid chars for a specific mode.</summary>
        ''' <param name="iTextBox">ComboBox whose valid chars will be fetched.</param>
        ''' <param name="iRestrictionMode">Mode to which the valid chars correspond.</param>
        ''' <param name="iValidChars">Valid chars.</param>
        Public Overloads Shared Function ValidChars( _
                ByVal iTextBox As System.Windows.Forms.ComboBox, _
                ByVal iRestrictionMode As IBExBCRestriction.BExBCRestrictionMode, _
                Optional ByVal iValidChars As String = Nothing) As String
            ' Unlike the TextBox overload, this one sets no control property.
            ValidChars = iValidChars

            Select Case iRestrictionMode
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/*?"
                Case IBExBCRestriction.BExBCRestrictionMode.Digits
                    ValidChars = "0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.Number
                    ValidChars = "-.0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.Integer
                    ValidChars = "-0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.DecimalNumber
                    ValidChars = "-.0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.HexNumber
                    ValidChars = "ABCDEF0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                Case IBExBCRestriction.BExBCRestrictionMode.None
                    ValidChars = ""
                ' With an empty Case body, Lowercase keeps iValidChars as the result.
                Case IBExBCRestriction.BExBCRestrictionMode.Lowercase
                Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ
                    ValidChars = "abcdefghijklmnopqrstuvwxyz"
                Case IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Escaped
                    ValidChars = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_()-+!%&/()=?\#;:,.*"
            End Select
        End Function


        ''' <summary>Returns the list of valid chars for a specific mode.</summary>
        ''' <param name="iRestrictionMode">Mode to which the valid chars correspond.</param>
        ''' <param name="iValidChars">Valid chars.</param>
        Public Overloads Shared Function ValidChars( _
                ByVal iRestrictionMode As IBExBCRestriction.BExBCRestrictionMode, _
                Optional ByVal iValidChars As String = Nothing) As String
            ValidChars = iValidChars
            ' VB compares Nothing as equal to an empty string, so both Nothing and "" fall through
            ' to the table; any other value is returned as is and overrides the mode's set, even
            ' for None.
            If iValidChars <> String.Empty Then Return ValidChars

            ' CleanseStr calls this overload once per input character, so its result depends only
            ' on the mode and iValidChars.
            Select Case iRestrictionMode
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/*?"
                Case IBExBCRestriction.BExBCRestrictionMode.Digits
                    ValidChars = "0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.Integer
                    ValidChars = "-0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.Number
                    ValidChars = "-.0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.DecimalNumber
                    ValidChars = "-.0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.HexNumber
                    ValidChars = "ABCDEF0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                Case IBExBCRestriction.BExBCRestrictionMode.None
                    ValidChars = ""
                ' Lowercase, Charlist and Uppercase have no table entry here,
                ' so they return iValidChars as passed.
                Case IBExBCRestriction.BExBCRestrictionMode.Lowercase
                Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ
                    ValidChars = "abcdefghijklmnopqrstuvwxyz"
                Case IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09
                    ValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Escaped
                    ValidChars = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_()-+!%&/()=?\#;:,.*"
            End Select
        End Function

        ''' <summary>
        ''' Builds a new string from iStr, keeping only the characters that the no-control
        ''' ValidChars overload allows for the mode, after folding case where the mode requires it.
        ''' None and modes without a branch return iStr unchanged, while Lowercase and Uppercase
        ''' only change case and drop nothing. iStr must not be Nothing for any branch that calls
        ''' ToLower, ToUpper or Length.
        ''' </summary>
        Public Overloads Shared Function CleanseStr( _
            ByVal iStr As String, _
            ByVal iRestrictionMode As IBExBCRestriction.BExBCRestrictionMode, _
            Optional ByVal iValidChars As String = Nothing) As String

            Dim lCount As Integer

            Select Case iRestrictionMode
                Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ, _
                    IBExBCRestriction.BExBCRestrictionMode.Digits
                    ' Lowering first lets uppercase letters pass the lowercase filter: "Hello
                    ' World" becomes "hello world", and then the space is dropped, giving
                    ' "helloworld". For Digits the set has no letters, so "12a3" gives "123".
                    iStr = iStr.ToLower()
                    ' The capacity is the input length, which is the most the output can hold.
                    Dim lCleansed As New System.Text.StringBuilder(iStr.Length)

                    For lCount = 0 To iStr.Length - 1
                        ' IndexOf returns -1 when the character is absent from the set, so only
                        ' members are appended, in input order.
                        If ValidChars(iRestrictionMode, iValidChars).IndexOf(iStr.Chars(lCount)) <> -1 Then _
                            lCleansed.Append(iStr.Chars(lCount))
                    Next
                    Return lCleansed.ToString()

                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ, _
                    IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ, _
                    IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09, _
                    IBExBCRestriction.BExBCRestrictionMode.HexNumber, _
                    IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH, _
                    IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC, _
                    IBExBCRestriction.BExBCRestrictionMode.Escaped

                    ' Upper-casing first means lowercase input still passes: with HexNumber,
                    ' "0x1f" becomes "0X1F", and since X is not in the set, "01F" is kept. If
                    ' iValidChars is given it replaces the set, but folding still happens, so its
                    ' letters must be uppercase to match.
                    iStr = iStr.ToUpper()
                    Dim lCleansed As New System.Text.StringBuilder(iStr.Length)

                    For lCount = 0 To iStr.Length - 1
                        If ValidChars(iRestrictionMode, iValidChars).IndexOf(iStr.Chars(lCount)) <> -1 Then _
                            lCleansed.Append(iStr.Chars(lCount))
                    Next
                    Return lCleansed.ToString()

                Case IBExBCRestriction.BExBCRestrictionMode.Lowercase
                    ' Only folds case; no character is removed.
                    Return iStr.ToLower()

                ' No folding here, so both cases pass the filter as typed.
                Case IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09
                    ' For example, "Ab c_9!" keeps "Abc_9".
                    Dim lCleansed As New System.Text.StringBuilder(iStr.Length)

                    For lCount = 0 To iStr.Length - 1
                        If ValidChars(iRestrictionMode, iValidChars).IndexOf(iStr.Chars(lCount)) <> -1 Then _
                            lCleansed.Append(iStr.Chars(lCount))
                    Next
                    Return lCleansed.ToString()

                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase
                    ' Only folds case; no character is removed.
                    Return iStr.ToUpper()

                ' Charlist has no table entry, so the set here is exactly iValidChars: with "abc"
                ' as the list, "aXbYc" becomes "abc".
                Case IBExBCRestriction.BExBCRestrictionMode.Charlist
                    Dim lCleansed As New System.Text.StringBuilder(iStr.Length)

                    For lCount = 0 To iStr.Length - 1
                        If ValidChars(iRestrictionMode, iValidChars).IndexOf(iStr.Chars(lCount)) <> -1 Then _
                            lCleansed.Append(iStr.Chars(lCount))
                    Next
                    Return lCleansed.ToString()

                ' None returns iStr as passed, even when iValidChars is given.
                Case IBExBCRestriction.BExBCRestrictionMode.None
                    Return iStr

                Case IBExBCRestriction.BExBCRestrictionMode.Number
                    ' Signs and dots are kept wherever they occur: "-1.5e3" becomes "-1.53", and
                    ' "1-2.3.4" stays as is, so the result may not parse as a number.
                    Dim lCleansed As New System.Text.StringBuilder(iStr.Length)

                    For lCount = 0 To iStr.Length - 1
                        If ValidChars(iRestrictionMode, iValidChars).IndexOf(iStr.Chars(lCount)) <> -1 Then _
                            lCleansed.Append(iStr.Chars(lCount))
                    Next
                    Return lCleansed.ToString()

                Case IBExBCRestriction.BExBCRestrictionMode.Integer
                    ' Integer has no dot in its set, so "-12.5" becomes "-125".
                    Dim lCleansed As New System.Text.StringBuilder(iStr.Length)

                    For lCount = 0 To iStr.Length - 1
                        If ValidChars(iRestrictionMode, iValidChars).IndexOf(iStr.Chars(lCount)) <> -1 Then _
                            lCleansed.Append(iStr.Chars(lCount))
                    Next
                    Return lCleansed.ToString()

                Case IBExBCRestriction.BExBCRestrictionMode.DecimalNumber
                    ' Uses the same set as Number, so the output matches Number for the same
                    ' input.
                    Dim lCleansed As New System.Text.StringBuilder(iStr.Length)

                    For lCount = 0 To iStr.Length - 1
                        If ValidChars(iRestrictionMode, iValidChars).IndexOf(iStr.Chars(lCount)) <> -1 Then _
                            lCleansed.Append(iStr.Chars(lCount))
                    Next
                    Return lCleansed.ToString()

                ' Any mode value not listed above returns iStr unchanged.
                Case Else
                    Return iStr

            End Select
        End Function
    End Class

End Namespace
