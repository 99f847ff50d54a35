''' <exclude />
Friend Enum QDeVerticalAlignment

    ''' <summary>
    ''' Top is 0 and the default; Middle is 1, Bottom 2.
    ''' </summary>
    Top = 0
    Middle
    Bottom

End Enum
