' Holds the shared parts of the metadata entries: enumerations for item, parameter and edit
' categories, an interface exposing a string Key with IsDisposing and KeyChanged events, and an
' abstract base class implementing it. Subclasses supply the key through _Key. Dispose raises
' IsDisposing, and Clone returns a shallow MemberwiseClone whose event subscriptions are cleared.
#Region "Enumerations"
Public Enum CWTItemCategory
    ItemGroup
    Item
    ItemParams
End Enum

Public Enum CWTParamCategory
    SingleValue
    MultipleValue
    DataProvider
    CharacteristicValues
    KeyFigureValues
    DimensionList
    KeyFigureList
    DimensionAndKeyFigureList
End Enum

Public Enum CWTEditMode
    NewCommand
    EditCommand
End Enum
#End Region

#Region "Interfaces"
Public Interface IBExCWCollectionEntry
    Inherits IDisposable

#Region "Events"
    Event IsDisposing(ByVal iSender As IBExCWCollectionEntry, ByVal iEventArgs As EventArgs)
    Event KeyChanged(ByVal iSender As IBExCWCollectionEntry, ByVal iEventArgs As BExCWKeyChangedEventArgs)
#End Region

#Region "Properties"
    ReadOnly Property Key() As String
#End Region

End Interface
#End Region

Public MustInherit Class BExCWCollectionEntryBase
    Implements IBExCWCollectionEntry, ICloneable

#Region "Events"
    Public Event IsDisposing(ByVal iSender As IBExCWCollectionEntry, ByVal iEventArgs As EventArgs) Implements IBExCWCollectionEntry.IsDisposing
    Public Event KeyChanged(ByVal iSender As IBExCWCollectionEntry, ByVal iEventArgs As BExCWKeyChangedEventArgs) Implements IBExCWCollectionEntry.KeyChanged
#End Region

#Region "Ctor"
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region "Event Handlers"
    Protected Overridable Sub RemoveEventHandlers()
        ' Sets the hidden backing delegates that VB generates for each event to Nothing, which
        ' detaches every subscriber at once.
        IsDisposingEvent = Nothing
        KeyChangedEvent = Nothing
    End Sub

    Protected Overridable Sub OnIsDisposing(ByVal iEventArgs As EventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub

    Protected Overridable Sub OnKeyChanged(ByVal iEventArgs As BExCWKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' This member is Protected but bound to the interface's Key, so callers read Key only through
    ''' IBExCWCollectionEntry.
    ''' </summary>
    Protected MustOverride ReadOnly Property _Key() As String Implements IBExCWCollectionEntry.Key
#End Region

#Region "IDisposable"
    'Overload.
    Public Overloads Sub Dispose() Implements IBExCWCollectionEntry.Dispose
        'Call the overriden dispose method.
        Dispose(True)
        'Supress call to finalizers.
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' IsDisposing is raised only when disposing is True and at least one handler is attached.
        If disposing = True AndAlso IsDisposingEvent IsNot Nothing Then
            RaiseEvent IsDisposing(Me, New EventArgs)
        End If
    End Sub
#End Region

#Region "ICloneable"
    Public Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone is shallow: list and table fields such as Children or KeyValueNotation
        ' are shared between the clone and the original.
        Dim _NewInstance As BExCWCollectionEntryBase = CType(MemberwiseClone(), BExCWCollectionEntryBase)

        ' The copied delegate fields still point at the original's subscribers. Clearing them
        ' keeps the clone's events from reaching those subscribers.
        _NewInstance.RemoveEventHandlers()

        Return _NewInstance
    End Function
#End Region

End Class
