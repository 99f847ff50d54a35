''' <exclude />
Friend Enum QDeLocalAggregationType

    ''' <summary>
    ''' Type of QDsLocalAggregation.OnItems; Nil (0) is its default there.
    ''' </summary>
    Nil = 0

    Normalize

    NormalizeView

    NormalizeQuery

    Rank

    RankOlympic

End Enum
