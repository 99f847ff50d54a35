' Three-valued change state plus accept and reject calls, shared by the single-value commit
' wrappers.
Namespace BExCommitData
Public Interface IUndoable

    Enum EnumState
        Altered = -1
        Unset = 0
        Original = +1
    End Enum

    Sub AcceptChanges()
    Sub RejectChanges()
    ReadOnly Property State() As IUndoable.EnumState

End Interface
End Namespace
