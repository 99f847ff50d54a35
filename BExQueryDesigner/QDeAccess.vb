''' <exclude />
<Flags()> Friend Enum QDeAccess

    Nil = &H0

    None = &H1
    Display = &H2
    Use = &H4
    Edit = &H8
    Delete = &H10

    ''' <summary>
    ''' Aliases reuse bits: Read and ForDisplay equal Display (2); Write, Change and Modify equal
    ''' Edit (8).
    ''' </summary>
    Read = Display
    ForDisplay = Display
    Write = Edit
    Change = Edit
    Modify = Edit

End Enum
