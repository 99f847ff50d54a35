Namespace BExTree
''' <summary>
''' This offers only enumeration and RemoveAll. There is no count or indexer, so counting means
''' walking the collection.
''' </summary>
Public Interface IBExTreeNodesCollection
    Inherits IEnumerable
    Sub RemoveAll()
End Interface
End Namespace
