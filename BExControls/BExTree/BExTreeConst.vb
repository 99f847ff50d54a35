Namespace BExTree
''' <summary>
''' Constants of the BEx trees. The older names that callers still use stand beside the current
''' ones with the same value.
''' </summary>
Public Module BExTreeConst
    Public Enum TreeNodeType
        Leaf = 0
        Folder = 1
        [Static] = 2
        TreeItem = Leaf
        TreeFolder = Folder
        tntObject = Leaf
        tntObjectDir = Folder
        Child_ = Leaf
    End Enum

    ''' <summary>
    ''' Where NodesAddEx puts a new node relative to the given one. A sibling add without a node
    ''' goes to the top level; the older names add below the given node or at the top level.
    ''' </summary>
    Public Enum TreeAddType
        FirstSibling = 0
        LastSibling = 1
        FirstChild = 2
        LastChild = 3
        TreeAddLast = LastSibling
        InsertFirst = FirstSibling
        InHierarchyLevel = LastSibling
        tatSort = LastSibling
        TreeAddChild = LastChild
        Sibling = LastChild
        tatSiblingBehind = LastChild
        InsertLast = LastChild
    End Enum

    Public Enum TreeSortOrder
        Ascending = 0
        Descending = 1
    End Enum

    Public Enum BuildupMode
        IncrementalBuild = 0
        AlwaysCompleteTree = 1
        BuildupAsyncWithCache = 2
    End Enum

    Public Enum SelectionMode
        SingleRowSelection = 0
        tsmFullLine = 1
        TreeSelRadio = 2
    End Enum
End Module
End Namespace
