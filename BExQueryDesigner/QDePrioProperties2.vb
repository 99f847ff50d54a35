''' <exclude/>
''' <remarks>
''' Order of statements is VERY IMPORTANT
''' peerreview: must stay in this order, changes to the order define other values for fields from rsrGA0_PRIO.
''' </remarks>
Friend Enum QDePrioProperties2

    ''' <summary>
    ''' Starts at 10, the value of QDePrioProperties.LastEntry: UnitConvType 11, Disaggregation
    ''' 12, LastEntry 13.
    ''' </summary>
    Inputable = 10
    UnitConvType
    Disaggregation
    LastEntry

End Enum
