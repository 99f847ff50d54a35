''' <exclude />
Friend Enum QDeAxis

    ''' <summary>
    ''' Nil (-1) differs from None (0); a new field, such as QDsLocalAggregation.Axis, defaults to
    ''' None.
    ''' </summary>
    Nil = -1

    None = 0
    Rows = 1
    Columns = 2

End Enum
