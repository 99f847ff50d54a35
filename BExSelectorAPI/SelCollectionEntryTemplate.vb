''' <summary>
''' Provides a collection entry that exposes a read-only Key backed by the protected pKey field,
''' which no code in this class ever assigns, so a subclass has to set it. Dispose() calls
''' Dispose(True) and then suppresses finalization, and only the True path raises IsDisposing.
''' KeyChanged is raised only through the overridable OnKeyChanged. Clone makes a shallow
''' MemberwiseClone and then clears both event delegates on the copy, so the copy does not notify
''' handlers that were attached to the original.
''' </summary>
Friend Class SelCollectionEntryTemplate
    Implements ISelCollectionEntry, ICloneable

#Region " Public Events "

    Public Event IsDisposing(ByVal iSender As ISelCollectionEntry, ByVal iEventArgs As System.EventArgs) Implements ISelCollectionEntry.IsDisposing

    Public Event KeyChanged(ByVal iSender As ISelCollectionEntry, ByVal iEventArgs As SelKeyChangedEventArgs) Implements ISelCollectionEntry.KeyChanged

#End Region ' Public Events

#Region " Public Members "

    ' declare a member that represents and stores the unique key
    Protected pKey As String
#End Region ' Public Members


#Region " Other "

    Protected Overridable Sub RemoveEventHandlers()
        IsDisposingEvent = Nothing
        KeyChangedEvent = Nothing
    End Sub ' RemoveEventHandlers

    Protected Overridable Sub OnIsDisposing(ByVal iEventArgs As System.EventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub

    Protected Overridable Sub OnKeyChanged(ByVal iEventArgs As SelKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub

#End Region ' Other


#Region " Dispose "

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub 'Dispose

    Protected Overridable Overloads Sub Dispose(ByVal disposing As [Boolean])
        If (disposing) Then
            RaiseEvent IsDisposing(Me, New System.EventArgs)
        End If
    End Sub 'Dispose

#End Region

#Region "Collection support"

    Public ReadOnly Property Key() As String Implements ISelCollectionEntry.Key
        Get
            Return pKey
        End Get
    End Property

#End Region

#Region " ICloneable Implementation "

    Public Function Clone() As Object Implements ICloneable.Clone
        Dim lCloneElement As SelCollectionEntryTemplate
        lCloneElement = DirectCast(Me.MemberwiseClone, SelCollectionEntryTemplate)
        lCloneElement.RemoveEventHandlers()
        Return lCloneElement
    End Function ' Clone

#End Region ' ICloneable Implementation

End Class
