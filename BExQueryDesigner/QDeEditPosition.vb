''' <exclude />
''' <remarks>
''' QDeEditPosition indicates the reference between the clipboard entries
''' </remarks>
Friend Enum QDeEditPosition

    ''' <summary>
    ''' No explicit values, so before is 0, on 1, after 2; a zero default therefore means
    ''' before.
    ''' </summary>
    before
    [on]
    after

End Enum
