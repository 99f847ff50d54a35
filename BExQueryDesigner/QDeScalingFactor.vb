''' <exclude />
Friend Enum QDeScalingFactor

    ''' <summary>
    ''' Each value is the power of ten, e.g. ScaleBy1000 = 3 since 10^3 = 1000.
    ''' </summary>
    Nil = -1

    ScaleBy1 = 0
    ScaleBy10 = 1
    ScaleBy100 = 2
    ScaleBy1000 = 3
    ScaleBy10000 = 4
    ScaleBy100000 = 5
    ScaleBy1000000 = 6
    ScaleBy10000000 = 7
    ScaleBy100000000 = 8
    ScaleBy1000000000 = 9

End Enum
