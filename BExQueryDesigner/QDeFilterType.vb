''' <exclude />
<Flags()> Friend Enum QDeFilterType

    Nil = -1
    As30 = 0
    Space = 1
    State = 2
    ''' <summary>
    ''' Both equals Space Or State (1 Or 2); As30 (0) sets no bits.
    ''' </summary>
    Both = 3

End Enum
