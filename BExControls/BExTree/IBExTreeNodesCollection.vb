Namespace BExTree
''' <summary>
''' This offers enumeration, the count, a one-based index and RemoveAll (also named Clear).
''' </summary>
Public Interface IBExTreeNodesCollection
    Inherits IEnumerable
    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal iIndex As Integer) As IBExTreeNode
    Sub RemoveAll()
    Sub Clear()
End Interface
End Namespace
