' Contract for one selection entry. Its selection type, operator type, key, text and tag are
' read-only, while its exclusion and offset flags can be changed. Entries can be compared with
' IsEqual and copied with Clone.
Imports dramevel.bi.et.selector.api

Public Interface ISelUISelectionItem
    ReadOnly Property SelectionType() As SelUISelectionType
    ReadOnly Property OperatorType() As SELTOperatorType
    ReadOnly Property Text() As String
    ReadOnly Property Key() As String
    ReadOnly Property Tag() As Object
    Property IsExcluded() As Boolean
    Property HasOffset() As Boolean
    Function IsEqual(ByVal iOther As ISelUISelectionItem) As Boolean
    Function Clone() As ISelUISelectionItem
End Interface
