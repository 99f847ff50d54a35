' Declares read-only item access by key or index, a count, and InitColumns taking a string array.
Namespace BExTree
Public Interface IBExTreeItemsCollection
    ReadOnly Property Count() As Integer
    Default ReadOnly Property Item(ByVal iKey As String) As IBExTreeItem
    Default ReadOnly Property Item(ByVal iIndex As Integer) As IBExTreeItem
    Sub InitColumns(ByVal iStrings() As String)
End Interface
End Namespace
