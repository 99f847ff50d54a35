' Holds a String with one level of undo under the same Unset, Original and Altered rules as the
' other wrappers; reading Value before any assignment gives Nothing.
Namespace BExCommitData
Public Class BExCommitString
    Implements IUndoable

    Private mValue As String
    Private mOrigValue As String
    Private mState As IUndoable.EnumState

    Public Property Value() As String
        Get
            Return mValue
        End Get
        Set(ByVal Value As String)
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

    ''' <summary>
    ''' Called before any assignment, this restores Nothing and still moves the state from Unset to
    ''' Original, so the next assignment counts as Altered instead of setting the baseline.
    ''' </summary>
    Public Sub RejectChanges() Implements IUndoable.RejectChanges
        mValue = mOrigValue
        mState = IUndoable.EnumState.Original
    End Sub

End Class
End Namespace
