' Declares a tree node with key, text, type, and expansion and selection state. It links to its
' parent, next sibling, children and tree, and exposes its per-column items.
Namespace BExTree
Public Interface IBExTreeNode
    Overloads Function ToString() As String


    Property Key() As String
    Property Text() As String
    Property ObjType() As BExTreeConst.TreeNodeType

    Sub EnsureVisible()

    Property Expanded() As Boolean
    Property ForceExpander() As Boolean
    ''' <summary>
    ''' Selected and BlnSelected are two distinct Boolean properties, so an implementation must
    ''' provide both.
    ''' </summary>
    Property Selected() As Boolean

    ReadOnly Property Parent() As IBExTreeNode
    ReadOnly Property NextSibling() As IBExTreeNode

    Property IsFolder() As Boolean

    ReadOnly Property Tree() As IBExTableTree
    ReadOnly Property Children() As IBExTreeNodesCollection

    Property BlnSelected() As Boolean

    ReadOnly Property Items() As IBExTreeItemsCollection

    Sub Remove()

End Interface
End Namespace
