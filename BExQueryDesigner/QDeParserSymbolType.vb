''' <exclude />
''' <remarks>
''' BEx formula parser: Symboltyp
''' </remarks>
Friend Enum QDeParserSymbolType

    ' symbol type none
    RB_SYM_NONE = -1

    ' end of the string 
    RB_SYM_ZZ = 0

    ' operand 
    RB_SYM_OK = 1

    RB_SYM_SK = 2

    ' constants 
    RB_SYM_KO = 3

    ' function 
    RB_SYM_FU = 4

    ' formula operators 
    RB_SYM_OP = 5

    ' closing bracket
    RB_SYM_CU = 6

    ' Character 
    RB_SYM_C1 = 7

    ' numerical constants 
    RB_SYM_C2 = 8

    ''' <summary>
    ''' Values jump from 9 to 99 after this member. RB_SYM_NONE is -1, so a zero default means
    ''' RB_SYM_ZZ, end of string.
    ''' </summary>
    RB_SYM_C3 = 9

    ' successful root analysis
    RB_SYMNT_ACCEPT = 99

    ' terminal symbol formula 
    RB_SYMNT_FORMEL = 100

    ' terminal symbol parameter list 
    RB_SYMNT_PARAMLISTE = 101

End Enum
