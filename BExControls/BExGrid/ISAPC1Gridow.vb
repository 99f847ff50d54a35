' Declares an item with key, text, node type, a selection flag and a read-only IBExGrid it
' exposes.
Imports dramevel.bi.et.common.BExTree
Namespace BExGrid
Public Interface ISAPC1Gridow
    Property Key() As String
    Property Text() As String
    Property ObjType() As SAPC1GridConst.SAPC1GridNodeType
    Function ToSTring() As String
    ReadOnly Property Grid() As IBExGrid
    Property BlnSelected() As Boolean

End Interface
End Namespace
