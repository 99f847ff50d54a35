''' <exclude />
Friend Interface IQDBarItem

    Property Command As QDbCommandBase
    Property Tag As Object
    Property IsDoubleclick As Boolean
    ReadOnly Property EvaluateClick As Boolean
    Property IsHighlighted As Boolean

    ''' <summary>
    ''' Function form of the highlight question, separate from the settable IsHighlighted flag.
    ''' </summary>
    Function ShouldBeHighlighted() As Boolean

End Interface  ' IQDBarItem 
