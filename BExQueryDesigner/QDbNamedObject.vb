' Serves as the base for named, displayable model objects. It holds a name and a text property
' object, an instance id that keys the object's views, and a few display-state flags that the next
' refresh reads. ToDisplay runs ToDisplayHeader and then ToDisplayDetail. Subclasses override
' these, along with Description, ContextMenu and CommandAllowed, to add their own rules. Renaming
' through _Name raises KeyChanged. OnRedisplayNecessary raises the displayable and named-object
' redisplay events together. IsDisposing is the signal that subscribers get on Dispose.
#Region " Imports "

Option Strict On 	' No implicit type conversion allowed anymore (must be requested by e.g CInt() explicitly).
Option Explicit On 	' All variables must be declared.
Option Infer Off	' No type inference allowed.

#End Region

Friend Class QDbNamedObject

    Implements IQDNamedObject
    Implements IQDDebugSupport
    Implements IQDDisplayable
    Implements IQDProperties

    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing
    Public Event ViewsGet As IQDDisplayable.ViewsGetEventHandler Implements IQDDisplayable.ViewsGet
    Public Event RedisplayNecessary As IQDDisplayable.RedisplayNecessaryEventHandler Implements IQDDisplayable.RedisplayNecessary
    ''' <summary>
    ''' Kept private so that only OnRedisplayNecessary raises it, always together with the public
    ''' RedisplayNecessary.
    ''' </summary>
    Private Event RedisplayNecessary2 As IQDNamedObject.RedisplayNecessaryEventHandler Implements IQDNamedObject.RedisplayNecessary

    ''' <summary>
    ''' Drops subscribers of these five events so the object no longer keeps their handlers
    ''' reachable.
    ''' </summary>
    Protected Sub RemoveEventHandlers()
        ' Each XxxEvent is the hidden delegate field behind an event, so setting it to Nothing
        ' drops all of that event's handlers at once.
        KeyChangedEvent = Nothing
        IsDisposingEvent = Nothing
        RedisplayNecessaryEvent = Nothing
        ViewsGetEvent = Nothing
        RedisplayNecessary2Event = Nothing
    End Sub
    ''' <summary>
    ''' Filled once per instance from the global id source. ViewPoolId builds view keys from it.
    ''' </summary>
    Protected _Instance As String
    ''' <summary>
    ''' Declared WithEvents, so handlers in this class or its subclasses can bind to the name
    ''' property's events.
    ''' </summary>
    Protected WithEvents pName As New QDpName(Me)

    Protected pText As New QDpText(Me, "Text")
    ''' <summary>
    ''' Starts as Nil. Subclasses set their own icon in their constructors, as QDbKeyFigure does.
    ''' </summary>
    Protected pIconId As Integer = QDgConstants.IconId.Nil

#Region " CTOR "

    ''' <summary>
    ''' Every constructor runs this first; the two-argument one chains here. This ensures each
    ''' object gets its own instance id.
    ''' </summary>
    Public Sub New()
        _Instance = QDgGlobal.NewInstanceId
    End Sub

    Public Sub New(ByVal iName As String, ByVal iText As String)
        Me.New()
        ' This writes the name property directly, so no KeyChanged is raised while the object is
        ' being built. An empty iText leaves the text property at its default.
        pName.Value = iName

        If iText <> "" Then
            pText.Value = iText
        End If

    End Sub

#End Region


#Region " Destruction "

    Protected Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub

    ''' <summary>
    ''' A caller may pass Nothing. A fresh list is then created and returned ByRef, so subscribers
    ''' always receive a list to add to.
    ''' </summary>
    Protected Overridable Sub OnViewsGet(ByRef cViewlist As QDcView) Implements IQDDisplayable.OnViewsGet
        If cViewlist Is Nothing Then
            cViewlist = New QDcView(QDgGlobal.DisplayClassAndMethod & "- ViewList")
        End If
        RaiseEvent ViewsGet(Me, cViewlist)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        ' Protokollierung ohne Events ist nicht möglich, da das DisposeEvent selbst eine Protokollierung auslösen könnte (RemoveView in Repository)!
        OnIsDisposing(QDaDisposeEventArgs.Empty)

    End Sub

#End Region

#Region " new (Management des States) "

    ''' <summary>
    ''' One-shot display requests. ToDisplayHeader consumes ExpandOnNextRefresh. The focus and edit
    ''' areas are only stored here.
    ''' </summary>
    Private mExpandOnNextRefresh As Boolean
    Private mFocusOnNextRefresh As QDeAreaType
    Private mEditOnNextRefresh As QDeAreaType

    Public Overridable Property ExpandOnNextRefresh() As Boolean Implements IQDDisplayable.ExpandOnNextRefresh
        Get
            Return mExpandOnNextRefresh
        End Get
        Set(ByVal Value As Boolean)
            mExpandOnNextRefresh = Value
        End Set
    End Property

    Public Property FocusOnNextRefresh() As QDeAreaType Implements IQDDisplayable.FocusOnNextRefresh
        Get
            Return mFocusOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mFocusOnNextRefresh = Value
        End Set
    End Property

    Public Property EditOnNextRefresh() As QDeAreaType Implements IQDDisplayable.EditOnNextRefresh
        Get
            Return mEditOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mEditOnNextRefresh = Value
        End Set
    End Property

#End Region

#Region " Change "

    Public Overridable Sub OnRedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs)
        RaiseEvent RedisplayNecessary(Me, iEventArgs)
        RaiseEvent RedisplayNecessary2(Me, iEventArgs)
    End Sub

#End Region

#Region " Display "

#Region "Properties Expanded, IsReloaded"

    ''' <summary>
    ''' The area argument is not used: one expanded flag serves every area.
    ''' </summary>
    Public Overridable Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean Implements IQDDisplayable.Expanded
        Get
            Return mExpanded
        End Get
        Set(ByVal Value As Boolean)
            mExpanded = Value
        End Set
    End Property
    Private mExpanded As Boolean

    Private mIsReloaded As Boolean = True ' If the object is recreated at reload, the state comes from the metadata, not from the repository
    ''' <summary>
    ''' Starts True, so the first ToDisplayHeader collapses the object once and then clears the
    ''' flag.
    ''' </summary>
    Protected Property IsReloaded() As Boolean
        Get
            Return mIsReloaded
        End Get
        Set(ByVal Value As Boolean)
            mIsReloaded = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The detail step runs only when the header returns Display. Any other header result is
    ''' returned unchanged, and the detail step is skipped.
    ''' </summary>
    Public Overridable Function ToDisplay(ByVal cView As IQDView, _
        ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayable.ToDisplay

        Dim xResult As QDeToDisplayResult

        xResult = Me.ToDisplayHeader(cView, iDisplayContext)
        If xResult = QDeToDisplayResult.Display Then
            xResult = Me.ToDisplayDetail(cView, iDisplayContext)
        End If

        Return xResult

    End Function

    ''' <summary>
    ''' The view key is ViewPoolId plus the optional extension. For example, instance "17", context
    ''' extension "R" and iKeyExtension "x" give "17(R)x".
    ''' </summary>
    Public Overridable Function ToDisplayViewGet(ByVal iDisplayContext As QDbDisplayContext, _
                Optional ByVal iKeyExtension As String = "") As IQDView Implements IQDDisplayable.ToDisplayViewGet

        Dim xResult As IQDView

        xResult = QDbViewNode.Create(iDisplayContext, Me.ViewPoolId(iDisplayContext) & iKeyExtension)
        xResult.ModelObject = Me

        Return xResult

    End Function

    Public Overridable Function ToDisplayHeader(ByVal cView As IQDView, _
        ByVal iDisplayContext As QDbDisplayContext) _
        As QDeToDisplayResult Implements IQDDisplayable.ToDisplayHeader

        ' The view is bound to this object and context first, because the expand logic below
        ' checks the binding.
        cView.ModelObject = Me
        cView.DisplayContext = iDisplayContext
        ' In instance-debug mode, the view key is appended to the text so views of one object can
        ' be told apart.
        If QDgConstants.InstanceDebug Then
            cView.Text = Me.Text.ValueResolved & "-" & cView.Key
        Else
            cView.Text = Me.Text.ValueResolved
        End If
        If Me.IsReloaded Then
            Me.Expanded(QDeAreaType.Nil) = False
            Me.IsReloaded = False
        End If
        If cView.ModelObject Is Me Then
            ' A pending expand request goes to the view once and is then cleared. Otherwise the
            ' view takes the stored expanded state.
            If Me.ExpandOnNextRefresh Then
                cView.ExpandOnNextRefresh = True
                Me.ExpandOnNextRefresh = False
            Else
                cView.Expanded = Me.Expanded(QDeAreaType.Nil)
            End If
        End If
        cView.Name = Me.Name.Value
        cView.IconId = Me.IconId
        cView.Bold = False

        Return QDeToDisplayResult.Display

    End Function

    ''' <summary>
    ''' The default has no detail part and always asks for display. Subclasses override this to fill
    ''' the view further.
    ''' </summary>
    Public Overridable Function ToDisplayDetail(ByVal cView As IQDView, _
        ByVal iDisplayContext As QDbDisplayContext) _
        As QDeToDisplayResult Implements IQDDisplayableBase.ToDisplayDetail
        Return QDeToDisplayResult.Display
    End Function

    ''' <summary>
    ''' Empty by default, so cResult keeps whatever the caller or a subclass has already set.
    ''' </summary>
    Public Overridable Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed) Implements IQDDisplayableBase.CommandAllowed
    End Sub

#End Region


#Region "Implementation of Interface IQDCollectionEntry"

    Private ReadOnly Property Key() As String Implements IQDDisplayable.Key
        Get
            Return Name.Value
        End Get
    End Property

    Public Overridable ReadOnly Property Name() As QDpName
        Get
            Return pName
        End Get
    End Property

    ''' <summary>
    ''' One property implements the key and name of three interfaces. The setter stores the new name
    ''' before raising KeyChanged, so handlers see the new value. Renaming "A" to "B" gives event
    ''' arguments ("A", "B"). Setting the same name raises nothing.
    ''' </summary>
    Public Overridable Property _Name() As String Implements IQDCollectionEntry.Key, IQDNamedObject.Name, IQDProperties.Name
        Get
            Return pName.Value
        End Get
        Set(ByVal Value As String)
            If Value <> pName.Value Then
                Dim xOldName As String = pName.Value
                pName.Value = Value
                OnKeyChanged(New QDaKeyChangedEventArgs(xOldName, Value))
            End If
        End Set
    End Property

    Protected Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub

#End Region

#Region " Properties "

    Public Overridable ReadOnly Property Text() As QDpText Implements IQDNamedObject.Text
        Get
            Return pText
        End Get
    End Property

    ''' <summary>
    ''' Without a display context, the bare instance id is returned. With one, its view key
    ''' extension is appended in parentheses.
    ''' </summary>
    Public Overridable ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
        Get
            Dim xDisplayContext As String = ""
            If iDisplayContext IsNot Nothing Then
                xDisplayContext = "(" & iDisplayContext.ViewKeyExtension & ")"
            End If
            Return _Instance & xDisplayContext
        End Get
    End Property

    ''' <summary>A named object takes no property values from a parent.</summary>
    Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
        Return Nothing
    End Function

    ''' <summary>
    ''' The default is InfoObject. QDbKeyFigure overrides this to return Value.
    ''' </summary>
    Public Overridable ReadOnly Property LowHighFlag() As QDeLowHighFlag Implements IQDNamedObject.LowHighFlag
        Get
            Return QDeLowHighFlag.InfoObject
        End Get
    End Property

    Public ReadOnly Property IconId() As Integer Implements IQDDisplayable.IconId
        Get
            Return pIconId
        End Get
    End Property

    Public ReadOnly Property ActionSource() As IQDDisplayable
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' For IQDDisplayable, Text means the technical name, not the text property.
    ''' </summary>
    Private ReadOnly Property IQDDisplayable_Text() As String Implements IQDDisplayable.Text
        Get
            Return Me.Name.Value
        End Get
    End Property

#End Region

#Region " viele new (MetaDataStructure!) "

    Public Overridable Sub DebugViews() Implements IQDDisplayable.DebugViews
        Dim xViewList As QDcView = Nothing
        ' OnViewsGet creates the list when it is Nothing, so xViewList is set by the time
        ' DebugOutput is called.
        OnViewsGet(xViewList)
        xViewList.DebugOutput()
    End Sub

    ''' <summary>
    ''' Empty by default, so the menu flags stay as passed in. Subclasses OR in their entries.
    ''' </summary>
    Public Overridable Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
    ByRef cPopupMenu As QDePopupMenu) Implements IQDDisplayableBase.ContextMenu
    End Sub

#End Region

#Region " new (Selection) "

    Public Overridable ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String Implements IQDDisplayable.Description
        Get
            ' The TaskBar texts call the overridable Description(ObjectName), so a subclass
            ' supplies the object name. TaskBarDetails is the "Selected" entry followed by the
            ' Name and Text entries. ObjectName is not handled here, so on this class it falls to
            ' the debug class name.
            Select Case iDescriptionType
                Case QDeDescriptionType.TaskBarDescription
                    Return QDgGlobal.TextPool("084", "&1 tasks", Description(QDeDescriptionType.ObjectName))
                Case QDeDescriptionType.TaskBarDetails
                    Return QDgGlobal.DetailsEntry("130", "Selected", Description(QDeDescriptionType.ObjectName)) & _
                       Description(QDeDescriptionType.TaskBarNameAndText)
                Case QDeDescriptionType.TaskBarNameAndText
                    Return QDgGlobal.DetailsEntry("131", "Name", Name.Value) & _
                           QDgGlobal.DetailsEntry("132", "Text", [Text].ValueResolved)
                Case Else
                    Return QDgDebug.DebugClassName(Me.GetType)

            End Select
        End Get
    End Property

    Public Overridable Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean Implements IQDDisplayable.IsMultiSelectAllowed
        ' Compares this object with the runtime type of the other selected object. The area
        ' argument is not used.
        Return QDgGlobal.TypeChecks.IsType(Me, iIQDDisplayable.GetType, True)
    End Function

#End Region

#Region " Debug "
    Public Overridable Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub
    Public Overridable Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        cProtocol.WriteLine(_Debug)
    End Sub

    Public Overridable Sub DebugTree() Implements IQDDebugSupport.DebugTree
        QDgDebug.DebugTree(Me)
    End Sub
    Public Overridable Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
        iParent.Nodes.Add(New QDbProtocolNode(_Debug))
    End Sub

    ''' <summary>
    ''' Used by both DebugProtocol and DebugTreeNode. It shows the raw text value, not the resolved
    ''' one.
    ''' </summary>
    Public Overridable ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            Return String.Format("NO: {0} ({1})", Me.Text.Value, Me.Name.Value)
        End Get
    End Property

#End Region

End Class
