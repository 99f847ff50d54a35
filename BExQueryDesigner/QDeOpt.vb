''' <exclude />
''' <remarks>
''' <para>
''' Select Option
''' </para>
''' </remarks>
Friend Enum QDeOpt

    Nil = 0

    ''' <summary>
    ''' Several options pair with a negated or mirrored partner: Equal/NotEqual, Between/NotBetween,
    ''' Pattern/NotPattern, TopN/BottomN.
    ''' </summary>
    Equal = 1
    NotEqual = 2
    Between = 3
    NotBetween = 4
    Less = 5
    LessEqual = 6
    Greater = 7
    GreaterEqual = 8
    Pattern = 9
    NotPattern = 10
    All = 11
    Aggregated = 12
    NotAggregated = 13
    Hierarchy = 14
    TopN = 15
    BottomN = 16
    TopPercent = 17
    BottomPercent = 18
    TopSum = 19
    BottomSum = 20

End Enum
