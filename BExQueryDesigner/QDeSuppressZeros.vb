''' <exclude />
''' <remarks>
''' Supress Zeros
''' </remarks>
Friend Enum QDeSuppressZeros

    '' Suppress Zeros not possible
    Nil = -1

    '' show Zeros
    Show = 0

    '' suppress Zeros
    Suppress = 1

    '' Zeros are suppressed as InfoSet default
    SuppressAsIn20 = 2

End Enum
