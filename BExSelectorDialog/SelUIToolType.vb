''' <summary>
''' Tool categories: single values, value ranges, favorites, history and variables.
''' </summary>
Friend Enum SelUIToolType
    SingleValues
    ValueRanges
    Favorites
    History
    Variables
End Enum
