''' <exclude />
''' <remarks>
''' <para>
''' FontSize
''' </para>
''' </remarks>
Friend Enum QDeFontSizeType

    ''' <summary>
    ''' Nil (0) is the default before a size is chosen; Custom (3) is a value of its own.
    ''' </summary>
    Nil = 0

    Large = 1
    Small = 2
    Custom = 3

End Enum
