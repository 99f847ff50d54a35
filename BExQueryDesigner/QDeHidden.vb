''' <exclude />
Friend Enum QDeHidden

    ''' <summary>
    ''' Nil (-1) sits outside the 0 to 2 range, so a new field defaults to Show.
    ''' </summary>
    Nil = -1

    Show = 0
    Hidden = 1
    VeryHidden = 2

End Enum
