''' <summary>
''' Eight data categories: values and nodes, their Auto variants, variables, history, favorites and
''' search results.
''' </summary>
Friend Enum SelUIDataType
    Values
    Nodes
    AutoValues
    AutoNodes
    Variables
    History
    Favorites
    SearchResults
End Enum
