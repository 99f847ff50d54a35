''' <exclude/>
''' <remarks>
''' Color to represent token in formula editor
''' </remarks>
Friend Enum QDeTokenColor

    ''' <summary>
    ''' Implicit values: Black 0, Blue 1, Maroon 2, Red 3; Black is the default.
    ''' </summary>
    Black
    Blue
    Maroon
    Red

End Enum
