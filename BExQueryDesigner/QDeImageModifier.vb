''' <exclude />
Friend Enum QDeImageModifier

    ''' <summary>
    ''' Unmodified is 0, the default; the rest auto-number from 1 to 4.
    ''' </summary>
    Unmodified = 0

    SemitransparentLight
    SemitransparentMedium
    SemitransparentDark

    Greyscale

End Enum
