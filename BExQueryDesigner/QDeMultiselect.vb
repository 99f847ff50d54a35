''' <exclude/>
''' <summary>
''' Possible multiselect states
''' </summary>
Friend Enum QDeMultiselect

    '' No Selection Possible; also don't show any selection
    NoSelectNeeded = 0

    '' One object can be selected
    Singleselect

    '' A given object within a bigger object can be selected,
    '' The parent can be selected likewise if it supports selection
    Simulate

    '' Selection is possible and enabled
    Multiselect

End Enum
