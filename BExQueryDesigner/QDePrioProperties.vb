''' <exclude/>
''' <remarks>
''' Order of statements is VERY IMPORTANT
''' peerreview: must stay in this order, changes to the order define other values for fields from rsrGA0_PRIO.
''' </remarks>
Friend Enum QDePrioProperties

    NumberScale
    DecimalPlaces
    TargetCur
    CurConvType
    SignInversion
    Highlight
    FmlCollsn
    Plevel
    Cumulated
    LocalAggregation

    ''' <summary>
    ''' LastEntry is 10, the count of the entries above; QDePrioProperties2 starts at 10 to
    ''' continue the numbering.
    ''' </summary>
    LastEntry
End Enum
