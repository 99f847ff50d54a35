' Holds an Integer with one level of undo, using the same state rules as the other commit
' wrappers. The first assignment sets the baseline, later ones mark the state Altered, and accept
' or reject settles on the current value or the baseline.
Namespace BExCommitData
Public Class BExCommitInteger
    Implements IUndoable

    Private mValue As Integer
    Private mOrigValue As Integer
    Private mState As IUndoable.EnumState

    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal Value As Integer)
            If mState = IUndoable.EnumState.Unset Then
                mValue = Value
                mOrigValue = Value
                mState = IUndoable.EnumState.Original
            Else
                mState = IUndoable.EnumState.Altered
                mValue = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starting at 0 in state Unset means the first assignment becomes the baseline and not a
    ''' change, even when that assignment is 0, so 0 then 5 gives original 0, current 5, Altered.
    ''' </summary>
    Public Sub New()
        mOrigValue = 0
        mValue = 0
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
