''' <summary>Sort position of a selection line in the space (RSZ_X_SELECT-SORT); 0: not sorted.</summary>
Friend Enum QDeSortType
    NoSortType = 0
End Enum

''' <summary>Sort position of a selection line in the state (RSZ_X_SELECT-SORT_SELSTATE); 0: not sorted.</summary>
Friend Enum QDeSortState
    NoSortState = 0
End Enum
