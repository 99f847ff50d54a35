''' <exclude />
Friend Enum QDeButtonStatesAllowed

    ''' <summary>
    ''' No member is 0, so an uninitialised field holds a value outside this list.
    ''' </summary>
    One = 1
    Two = 2
    Three = 3

End Enum
