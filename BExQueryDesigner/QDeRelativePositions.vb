''' <exclude />
Friend Enum QDeRelativePositions

    Nil = 0

    OnItem = 1

    Above = 2
    ''' <summary>
    ''' Combined values are sums of OnItem 1, Above 2 and Below 4, e.g. OnAndBelow = 1 + 4 = 5.
    ''' </summary>
    OnAndAbove = 3

    Below = 4
    OnAndBelow = 5

    AboveAndBelow = 6
    All = 7

    SameObject = 8

    Delete = 9

    AboveOrOnItem = OnAndAbove
    BelowOrOnItem = OnAndBelow
    AboveOrBelow = AboveAndBelow
    AboveOrOnItemOrBelow = All
    PositionAfter = Below
    PositionLastChild = OnItem

End Enum
