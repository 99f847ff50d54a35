''' <exclude/>
Friend Interface IQDEventDispatcher

    ''' <summary>
    ''' Read-only, so callers reach the dispatcher but cannot swap it here.
    ''' </summary>
    ReadOnly Property EventDispatcher As QDdEventDispatcher

End Interface
