''' <exclude />
Friend Enum QDeViewOpenMode

    ''' <summary>
    ''' Toggle is 0, so an unassigned field holds Toggle; Open is 1, Close 2.
    ''' </summary>
    Toggle = 0
    Open = 1
    Close = 2

End Enum
