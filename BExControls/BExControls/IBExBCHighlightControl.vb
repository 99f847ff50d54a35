Namespace BExControls
''' <summary>
''' Interface for Highlighting, used by BCP and BCTextBox.
''' </summary>
Public Interface IBExBCHighlightControl
    ''' <summary>
    ''' None is declared first, so it has the value 0 and is what an unset field of this type holds.
    ''' </summary>
    Enum BExBCHighLightStyle
        None
        Warn
        Err
    End Enum

    Sub HighLight(ByVal iHighLightStyle As BExBCHighLightStyle)

End Interface
End Namespace
