''' <exclude/>
''' <remarks>
''' Tokentyp
''' </remarks>
Friend Enum QDeTokenType

    EMPTY = 0
    OPENING_BRACKET
    CLOSING_BRACKET
    COMMA
    [FUNCTION]
    OPERAND
    ''' <summary>
    ''' The four priority levels take consecutive values 6 to 9, followed by OPERATOR_UNARY at 10.
    ''' </summary>
    OPERATOR_PRIO_1
    OPERATOR_PRIO_2
    OPERATOR_PRIO_3
    OPERATOR_PRIO_4
    OPERATOR_UNARY
    [ERROR]

End Enum
