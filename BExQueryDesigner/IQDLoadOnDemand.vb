''' <exclude/>
''' <remarks>
''' Lazy Load
''' Interface for Objects that should load their data only, when needed
''' </remarks>
Friend Interface IQDLoadOnDemand

    ''' <summary>
    ''' Pass True to load again even if already loaded; defaults to False.
    ''' </summary>
    Function GetValues(Optional ByVal iReload As Boolean = False) As Boolean
    Property Loaded As Boolean
    ReadOnly Property IsAllowed As Boolean

End Interface ' IQDLoadOnDemand
