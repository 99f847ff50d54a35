' Exposes the tree node, item index and column name as read-only properties.
Namespace BExTree
Public Interface IBExTreeItemEventArgs
    ReadOnly Property Node() As IBExTreeNode
    ReadOnly Property ItemIndex() As Integer
    ReadOnly Property ColumnName() As String
End Interface
End Namespace
