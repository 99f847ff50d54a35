'''<summary>
'''represents basic props for an sel item
'''</summary>
Public MustInherit Class SelCollectionEntryBase
    Implements ISelCollectionEntry, ICloneable

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Derived classes supply the key; Key only forwards this override, so its value is whatever
    ''' the override computes at each read.
    ''' </summary>
    Protected MustOverride ReadOnly Property _Key() As String

    Public ReadOnly Property Key() As String Implements ISelCollectionEntry.Key
        Get
            Return _Key
        End Get
    End Property

    ' event handling
    Public Event KeyChanged As ISelCollectionEntry.KeyChangedEventHandler Implements ISelCollectionEntry.KeyChanged
    Public Event IsDisposing As ISelCollectionEntry.IsDisposingEventHandler Implements ISelCollectionEntry.IsDisposing
    ''' <summary>
    ''' Setting the generated event backing fields to Nothing drops every subscriber of both events
    ''' at once.
    ''' </summary>
    Protected Overridable Sub RemoveEventHandlers()
        IsDisposingEvent = Nothing
        KeyChangedEvent = Nothing
    End Sub

    Protected Overridable Sub OnIsDisposing(ByVal iEventArgs As EventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub
    Protected Overridable Sub OnKeyChanged(ByVal iEventArgs As SelKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub

    ''' <summary>
    ''' disposes of this object
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Only a call with disposing True raises IsDisposing, and only when something is
        ' subscribed; a call with False raises nothing.
        If disposing AndAlso IsDisposingEvent IsNot Nothing Then
            RaiseEvent IsDisposing(Me, New EventArgs)
        End If
    End Sub

    ''' <summary>
    ''' clones this object
    ''' </summary>
    ''' <returns>a copy of this object</returns>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone copies fields shallowly, including the event delegate fields, so without
        ' the next step the copy would notify the original's subscribers; clearing them leaves the
        ' clone with no listeners.
        Dim ret = DirectCast(Me.MemberwiseClone(), SelCollectionEntryBase)
        ret.RemoveEventHandlers()
        Return ret
    End Function

End Class
