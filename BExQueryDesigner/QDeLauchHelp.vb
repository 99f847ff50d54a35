''' <exclude />
Friend Enum QDeLauchHelp

    ''' <summary>
    ''' Internal is 0, so an unassigned field holds Internal; External is 1.
    ''' </summary>
    Internal = 0
    [External]

End Enum
