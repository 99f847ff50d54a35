' Declares a control's input restriction mode, along with the enums for restriction kinds and for
' how failed validation is handled.
Namespace BExControls
Public Interface IBExBCRestriction
    Enum BExBCRestrictionMode
        None
        UppercaseAZ
        lowercaseAZ
        Uppercase_09AZ
        UppercaseAZnoleading_09
        Digits
        Number
        HexNumber
        Charlist
        RegExChar
        RegExString
        Lowercase
        Uppercase
        Uppercase_09AZFSLASH
        Uppercase_09AZFSLASHWC
        DecimalNumber
        [Integer]
        Escaped
        UpperLowerCaseAZ09
        ''' <summary>
        ''' The members from here on are aliases: eNone through Lower all equal None, BExUpperCase
        ''' equals Uppercase, and the last two equal UppercaseAZnoleading_09, so a comparison cannot
        ''' tell an alias from its target.
        ''' </summary>
        eNone = None
        NoRestriction = None
        RestrictionModeNone = None
        All = None
        Lower = None
        BExUpperCase = Uppercase
        TextRestriction = UppercaseAZnoleading_09
        BIS_BW = UppercaseAZnoleading_09
    End Enum

    Enum BExBCTextBoxValidationMode
        Strict
        Warn
        Convert
    End Enum

    Property RestrictionMode() As BExBCRestrictionMode
End Interface
End Namespace
