' Declares a tree column with caption, heading, name, width limits, hidden and hierarchy flags,
' and a link back to its tree.
Namespace BExTree
Public Interface IBExTreeColumn
    Property Caption() As String
    Property Heading() As String
    Property ColumnName() As String

    ReadOnly Property Tree() As IBExTableTree
    Property BlnSelected() As Boolean
    Property Width() As Integer
    Property Hidden() As Boolean
    Property IsHierarchyColumn() As Boolean
    Property MinWidth() As Integer
    Property MaxWidth() As Integer
End Interface
End Namespace
