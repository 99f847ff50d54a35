''' <exclude/>
Friend Interface IQDNamedObject
    Inherits IQDCollectionEntry

    '' wenn sich der Text geändert hat 
    Event RedisplayNecessary(ByVal iSource As Object, ByVal iEventArgs As QDaChangeDetailEventArgs)
    Property Name As String
    ReadOnly Property LowHighFlag As QDeLowHighFlag
    ReadOnly Property Text As QDpText

End Interface ' IQDNamedObject
