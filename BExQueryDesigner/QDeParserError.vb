''' <exclude />
''' <remarks>
''' BEx formula parser: error codes
''' </remarks>
Friend Enum QDeParserError

    '' no error, message display OK
    RB_PERR_NONE = 0

    '' general syntax error, position insertion error
    RB_PERR_GENSYNTAX = 1

    '' input parameter number is wrong
    RB_PERR_NUMBERFORMAT = 2

    '' function parameters are not set correctly
    RB_PERR_FUNCPARAMCOUNT = 3

End Enum
