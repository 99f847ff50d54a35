''' <exclude/>
Friend Enum QDeAssistantLabelStyle

    ''' <summary>
    ''' Nil is 0, so an unassigned field of this type reads as Nil.
    ''' </summary>
    Nil = 0

    Header = 1
    Paragraph = 2
    Link = 3
    Custom = 4

End Enum
