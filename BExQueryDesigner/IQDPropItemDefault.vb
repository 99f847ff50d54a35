''' <exclude/>
Friend Interface IQDPropItemDefault

    Event DefaultChanged(ByVal iSender As Object, ByVal iE As QDaCheckedStateEventArgs)

    ''' <summary>
    ''' Checked and CheckState both describe the same box state, so an implementation has to keep
    ''' them consistent.
    ''' </summary>
    Property Checked As Boolean
    Property CheckState As CheckState
    Property Enabled As Boolean
    Property DefaultReadOnly As Boolean
    Property ThreeState As Boolean

    Function DefaultControl() As QDuPropItemDefault
    ''' <summary>
    ''' The flag lets an implementation tell internal resets from user-driven ones.
    ''' </summary>
    Sub Reset(ByVal iIsInternalChange As Boolean)

End Interface ' IQDPropItemDefault
