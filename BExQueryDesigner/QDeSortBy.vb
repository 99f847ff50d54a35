''' <exclude />
Friend Enum QDeSortBy

    ''' <summary>
    ''' Nil (0) is the default; Key is 1 and Text is 2.
    ''' </summary>
    Nil = 0

    Key = 1
    Text = 2

End Enum
