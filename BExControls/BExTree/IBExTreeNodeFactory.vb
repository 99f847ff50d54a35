' Declares node creation from text, key, an object and its tree.
Namespace BExTree
Public Interface IBExTreeNodeFactory
    Function NewNode(ByVal iText As String, ByVal iKey As String, ByVal iNode As Object, ByVal iTree As IBExTableTree) As IBExTreeNode
End Interface
End Namespace
