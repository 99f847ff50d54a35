''' <exclude />
Friend Enum QDeDecimalPlaces

    ''' <summary>
    ''' Each value equals its digit count, e.g. Decimals3 = 3; Nil (-1) lies outside that range.
    ''' </summary>
    Nil = -1

    Decimals0 = 0
    Decimals1 = 1
    Decimals2 = 2
    Decimals3 = 3
    Decimals4 = 4
    Decimals5 = 5
    Decimals6 = 6
    Decimals7 = 7
    Decimals8 = 8
    Decimals9 = 9

End Enum
