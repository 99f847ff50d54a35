''' <summary>
''' Represents one node of a key figure hierarchy tree: a name, a display text, a node type, a link
''' to its parent, a collection of child nodes and an optional key figure. The node's collection key
''' is its Name, and renaming raises KeyChanged so an owning collection can re-key the entry.
''' Parent, NodeType and Keyfigure are plain settable references that this class never fills itself.
''' Disposing raises IsDisposing once, so subscribers can drop the node.
''' </summary>
Friend Class QDbKeyfigureHierarchy
    Implements IQDCollectionEntry

    Private mName As String
    Private mText As String
    Private mNodeType As QDeInfoObjectType
    Private mParent As QDbKeyfigureHierarchy
    Private mNodes As QDcKeyfigureHierarchy
    Private mKeyfigure As QDbKeyFigure

    ''' <summary>
    ''' The child collection is created here, so Nodes is never Nothing. Parent, Keyfigure and
    ''' NodeType keep their defaults until a caller sets them.
    ''' </summary>
    Public Sub New(ByVal iName As String, ByVal iText As String)

        mName = iName
        mText = iText
        mNodes = New QDcKeyfigureHierarchy(QDgGlobal.DisplayClassAndMethod)

    End Sub

#Region " Properties "
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            ' KeyChanged fires only on a real change, with the old and new names, after the field
            ' is updated.
            If mName <> Value Then
                Dim xOld As String = mName
                mName = Value
                OnKeyChanged(New QDaKeyChangedEventArgs(xOld, mName))
            End If
        End Set
    End Property

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    Public Property Parent() As QDbKeyfigureHierarchy
        Get
            Return mParent
        End Get
        Set(ByVal Value As QDbKeyfigureHierarchy)
            mParent = Value
        End Set
    End Property
    Public Property NodeType() As QDeInfoObjectType
        Get
            Return mNodeType
        End Get
        Set(ByVal Value As QDeInfoObjectType)
            mNodeType = Value
        End Set
    End Property
    Public ReadOnly Property Nodes() As QDcKeyfigureHierarchy
        Get
            Return mNodes
        End Get
    End Property
    Public Property Keyfigure() As QDbKeyFigure
        Get
            Return mKeyfigure
        End Get
        Set(ByVal Value As QDbKeyFigure)
            mKeyfigure = Value
        End Set
    End Property

    ''' <summary>
    ''' The collection key is routed through Name, so a key change made through the interface also
    ''' raises KeyChanged.
    ''' </summary>
    Private Property Key() As String Implements IQDCollectionEntry.Key
        Get
            Return Name
        End Get
        Set(ByVal Value As String)
            Name = Value
        End Set
    End Property

    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged

    Protected Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub
#End Region


    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing

    Protected Sub OnIsDisposing()
        RaiseEvent IsDisposing(Me, QDaDisposeEventArgs.Empty)
    End Sub

    Private disposed As Boolean = False
    ''' <summary>
    ''' Only the first call with disposing True raises IsDisposing. The flag is set on every call,
    ''' so repeated Dispose calls raise nothing.
    ''' </summary>
    Private Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If disposing Then
                OnIsDisposing()
            End If
        End If
        Me.disposed = True
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Takes the object off the finalization queue, since the disposal work has already run.
        GC.SuppressFinalize(Me)
    End Sub

End Class
