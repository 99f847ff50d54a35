''' <summary>
''' Tree node contract: a node links to its parent by string ID and exposes a value, a leaf flag and
''' an image index.
''' </summary>
Friend Interface ISelUITreeNode
    ReadOnly Property NodeID() As String
    ReadOnly Property ParentID() As String
    ReadOnly Property Value() As ISelUIKeyTextValue
    ReadOnly Property Tag() As Object
    ReadOnly Property IsLeaf() As Boolean
    ReadOnly Property ImageIndex() As Integer
End Interface
