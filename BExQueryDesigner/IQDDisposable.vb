Option Strict On
''' <summary>
''' Interface for Objects of the QueryDesigner that can be disposed.
''' </summary>
''' <exclude />
Friend Interface IQDDisposable
    Inherits IDisposable

    ''' <summary>
    ''' The sender is typed as IQDCollectionEntry, a derived interface, not as IQDDisposable
    ''' itself.
    ''' </summary>
    Delegate Sub IsDisposingEventHandler(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaDisposeEventArgs)
    Event IsDisposing As IsDisposingEventHandler

End Interface
