''' <exclude />
Friend Enum QDeThreeStateAllowed

    ''' <summary>
    ''' Nil (-1) sits outside False and True, so a new field defaults to False.
    ''' </summary>
    Nil = -1

    [False] = 0
    [True] = 1

End Enum
