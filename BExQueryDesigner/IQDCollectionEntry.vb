Option Strict On

''' <summary>
''' This is the base interface for all QueryDesigner objects that can be disposed when they go away
''' </summary>
''' <exclude />
Friend Interface IQDCollectionEntry
    Inherits IQDDisposable

    ''' <summary>
    ''' Handlers receive the entry itself, typed as IQDCollectionEntry, plus the key change
    ''' details.
    ''' </summary>
    Delegate Sub KeyChangedEventHandler(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaKeyChangedEventArgs)
    Event KeyChanged As KeyChangedEventHandler
    Property Key As String

End Interface
