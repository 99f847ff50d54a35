''' <exclude />
Friend Enum QDeResultPosition

    ''' <summary>
    ''' Nil (0) is the default; the four corners take values 1 to 4.
    ''' </summary>
    Nil = 0

    BottomRight = 1
    TopLeft = 2
    BottomLeft = 3
    TopRight = 4

End Enum
