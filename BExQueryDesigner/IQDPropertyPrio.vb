''' <summary>
''' A property that takes part in the priorities of a query (QDbPriority).
''' </summary>
Friend Interface IQDPropertyPrio

    ReadOnly Property PrioIndex As Integer
    ReadOnly Property Element As QDbElement

End Interface ' IQDPropertyPrio
