' Declares node event data: the node and the mouse point, both read-only.
Namespace BExTree
Public Interface IBExTreeNodeEventArgs
    ReadOnly Property Node() As IBExTreeNode
    ReadOnly Property MousePt() As System.Drawing.Point
End Interface
End Namespace
