''' <exclude />
Friend Interface IQDCallLate

    ''' <summary>
    ''' Takes one aggregation type, which may also be Nil (-1) or None (0).
    ''' </summary>
    Function CallLateAllowed(ByVal iAggregation As QDeAggregationType) As Boolean

End Interface ' IQDCallLate
