' Wraps a DataRow reference with one level of undo. The first assignment sets both the current and
' the original row and marks the state Original, and later assignments mark it Altered.
' AcceptChanges keeps the current row and RejectChanges restores the original, and both return the
' state to Original. Only the reference is tracked, not edits made inside the row.
Namespace BExCommitData
Public Class BExCommitDataRowPointer
    Implements IUndoable

    Private mValue As DataRow
    Private mOrigValue As DataRow
    Private mState As IUndoable.EnumState

    Public Property Value() As DataRow
        Get
            Return mValue
        End Get
        Set(ByVal Value As DataRow)
            If mState = IUndoable.EnumState.Unset Then
                mValue = Value
                mOrigValue = Value
                mState = IUndoable.EnumState.Original
            Else
                ' Any later assignment counts as Altered, even when the same row is assigned
                ' again, because no comparison is made.
                mState = IUndoable.EnumState.Altered
                mValue = Value
            End If
        End Set
    End Property

    Public Sub New()
        mOrigValue = Nothing
        mValue = Nothing
        mState = IUndoable.EnumState.Unset
    End Sub

    Public ReadOnly Property State() As IUndoable.EnumState Implements IUndoable.State
        Get
            Return mState
        End Get
    End Property

    Public Sub AcceptChanges() Implements IUndoable.AcceptChanges
        mOrigValue = mValue
        mState = IUndoable.EnumState.Original
    End Sub

    Public Sub RejectChanges() Implements IUndoable.RejectChanges
        mValue = mOrigValue
        mState = IUndoable.EnumState.Original
    End Sub

End Class
End Namespace
