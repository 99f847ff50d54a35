''' <exclude />
Friend Enum QDeSignPresentation

    ''' <summary>
    ''' Nil is 0; PrefixNotation, PostfixNotation and WithBraces auto-number as 1, 2, 3.
    ''' </summary>
    Nil = 0


    PrefixNotation
    PostfixNotation
    WithBraces

End Enum
