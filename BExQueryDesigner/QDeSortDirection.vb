''' <exclude />
Friend Enum QDeSortDirection

    ''' <summary>
    ''' Nil (0) is the default; Ascending is 1, Descending 2.
    ''' </summary>
    Nil = 0

    Ascending = 1
    Descending = 2

End Enum
