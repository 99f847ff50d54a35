''' <exclude/>
''' <remarks>
''' Status Values that can be inherited
''' </remarks>
Friend Enum QDeThreeState

    [False] = 0
    [True]
    ''' <summary>
    ''' Inherited is 2, so a zero default value is False, not Inherited.
    ''' </summary>
    Inherited

End Enum
