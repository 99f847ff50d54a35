''' <exclude />
Friend Enum QDePropertyViewMode

    ''' <summary>
    ''' Nil (0) is the default; Display through Create run 1 to 4.
    ''' </summary>
    Nil = 0

    Display = 1
    Edit = 2
    Changeable = 3
    Create = 4

End Enum
