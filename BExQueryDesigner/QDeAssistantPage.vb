Option Strict On


''' <exclude />
''' <remarks>
''' <para>
''' Pages of the Assitant
''' </para>
''' </remarks>
Friend Enum QDeAssistantPage

    ''' <summary>
    ''' Nil is -1, so a zero default value means Start, not unset.
    ''' </summary>
    Nil = -1

    Start = 0
    Filter = 1
    Selector = Filter
    QueryView = 2
    MessageHelp = 3

End Enum
