' Base class for objects in the query designer's model tree: it gives each object a key and a
' per-instance id, builds and fills the view that shows it in a given display area, and carries
' one-shot refresh flags that callers set and that ToDisplayHeader reads and clears. Display runs
' from ToDisplayViewGet, which picks a view type by area, to ToDisplay, which fills the header and
' then, when details changed, hands off to the child collection returned by Deps. The same Deps
' collection drives the debug protocol and debug tree output. Clone and Dispose both clear event
' subscribers, and message and error lists are created only on first access.
Option Explicit On
Option Strict On


Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools


#Region "Model Tree Object"
Friend MustInherit Partial Class QDbModelBase
    Implements ICloneable
    Implements IQDCollectionEntry
    Implements IQDDebugSupport
    Implements IQDDisplayable
    Implements IQDChangeable
    ''' <summary>
    ''' Expanded state of the view captured by PrepareUndo, kept for subclasses that restore it
    ''' during Undo.
    ''' </summary>
    Protected pUndoExpanded As Boolean

#Region "Events IQDCollectionEntry, IQDDisplayable, IQDDisposable"
    ''' <summary>
    ''' Sets the hidden event backing fields to Nothing, dropping every subscriber at once; Clone
    ''' and Dispose rely on this so that no handler stays attached to a copy or to a disposed
    ''' object.
    ''' </summary>
    Protected Overridable Sub RemoveEventHandlers()
        IsDisposingEvent = Nothing
        KeyChangedEvent = Nothing
        RedisplayNecessaryEvent = Nothing
        ViewsGetEvent = Nothing
    End Sub

    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing
    Protected Overridable Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub

    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
    Protected Overridable Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub

    Public Event RedisplayNecessary As IQDDisplayable.RedisplayNecessaryEventHandler Implements IQDDisplayable.RedisplayNecessary
    Public Overridable Sub OnRedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs)
        RaiseEvent RedisplayNecessary(Me, iEventArgs)
    End Sub

    Public Event ViewsGet As IQDDisplayable.ViewsGetEventHandler Implements IQDDisplayable.ViewsGet
    ''' <summary>
    ''' ByRef so that a list created here when the caller passes Nothing reaches the caller;
    ''' ViewsGet handlers then fill that list.
    ''' </summary>
    Protected Overridable Sub OnViewsGet(ByRef cViewlist As QDcView) Implements IQDDisplayable.OnViewsGet
        If cViewlist Is Nothing Then
            cViewlist = New QDcView(QDgGlobal.DisplayClassAndMethod & "- ViewList")
        End If
        RaiseEvent ViewsGet(Me, cViewlist)
    End Sub
#End Region

#Region "Constructor, Properties, Methods"
    Sub New()
        ' Each new object starts with a generated key; _Instance is set separately by its field
        ' initializer.
        pKey = QDgGlobal.NewVirtualKey
    End Sub

#Region "Variables Expand and Change Status"
    ''' <summary>
    ''' shows if Reload started. set true in the constructor to show that playout has to take place in case of using received objects
    ''' </summary>
    ''' <remarks></remarks>
    Private mIsReloaded As Boolean = True
    ''' <summary>
    ''' shows if Reload started. set true in the constructor to show that playout has to take place in case of using received objects
    ''' </summary>
    ''' <remarks></remarks>
    Protected Property IsReloaded() As Boolean
        Get
            Return mIsReloaded
        End Get
        Set(ByVal Value As Boolean)
            mIsReloaded = Value
        End Set
    End Property

    Private mExpandOnNextRefresh As Boolean
    Public Overridable Property ExpandOnNextRefresh() As Boolean Implements IQDDisplayable.ExpandOnNextRefresh
        Get
            Return mExpandOnNextRefresh
        End Get
        Set(ByVal Value As Boolean)
            mExpandOnNextRefresh = Value
        End Set
    End Property

    Private mFocusOnNextRefresh As QDeAreaType
    ''' <summary>
    ''' Sets focus for an area on the next refresh of the control 
    ''' </summary>
    Public Property FocusOnNextRefresh() As QDeAreaType Implements IQDDisplayable.FocusOnNextRefresh
        Get
            Return mFocusOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mFocusOnNextRefresh = Value
        End Set
    End Property

    Private mEditOnNextRefresh As QDeAreaType
    Public Property EditOnNextRefresh() As QDeAreaType Implements IQDDisplayable.EditOnNextRefresh
        Get
            Return mEditOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mEditOnNextRefresh = Value
            If Not Value = QDeAreaType.Nil Then
                FocusOnNextRefresh = Value
            End If
        End Set
    End Property

    Private mExpanded As Boolean
    ''' <summary>
    ''' The area type argument is not read, so one flag serves every area.
    ''' </summary>
    Public Overridable Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean Implements IQDDisplayable.Expanded
        Get
            Return mExpanded
        End Get
        Set(ByVal value As Boolean)
            mExpanded = value
        End Set
    End Property

#End Region

#Region "Copy / Dispose"
    Protected _Instance As String = QDgGlobal.NewInstanceId
    Protected pIsDisposing As Boolean = False
    Protected pIsDisposed As Boolean = False

    Public Overridable Function Clone() As Object Implements System.ICloneable.Clone
        ' MemberwiseClone is a shallow copy: the clone keeps the same Key and shares reference
        ' fields such as the message list and error bag, and it also copies the event delegate
        ' fields, which are cleared below.
        Dim cModelBase As QDbModelBase = DirectCast(Me.MemberwiseClone(), QDbModelBase)
        ' A new instance id gives the clone its own ViewPoolId, so it gets views separate from the
        ' original's even though both share one Key.
        cModelBase._Instance = QDgGlobal.NewInstanceId
        cModelBase.RemoveEventHandlers()
        Return cModelBase
    End Function

    ''' <summary>
    ''' Overload supporting the destruction of objects (deallocation of memory) in the model.
    ''' </summary>
    ''' <remarks>
    ''' This implementation supports the recommendations of the Microsoft Visual Studio documentation.
    ''' Destroys this object and calls Dispose of references.
    ''' </remarks>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Dispose references
    ''' </summary>
    ''' <param name="disposing">default TRUE drops calls of managed resources</param>
    ''' <remarks>
    ''' If the method is overloaded the inheriting class must call the base class like
    ''' MyBase.Dispose(isDisposing)
    ''' </remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Set first so handlers of IsDisposing can see that disposal is under way.
        pIsDisposing = True
        If disposing Then
            ' Send a IsDisposing-Event only if something is disposing -> Dispose(True) is proposed
            RaiseEvent IsDisposing(Me, QDaDisposeEventArgs.Empty)
            ' Remove all handlers to prevent memory problems
            RemoveEventHandlers()
        End If
        ' Set whether or not disposing was True.
        pIsDisposed = True
    End Sub
#End Region

#Region "Key, Text, IconId, ToDisplay"
    Protected pKey As String
    Public Overridable Overloads Property Key() As String Implements IQDDisplayable.Key, IQDCollectionEntry.Key
        Get
            Return pKey
        End Get
        Set(ByVal Value As String)
            ' Only a real change raises KeyChanged, with old and new key: changing "A" to "B"
            ' reports ("A", "B"), while setting "A" again raises nothing.
            If Value <> pKey Then
                Dim iOLDKey As String = pKey
                pKey = Value
                OnKeyChanged(New QDaKeyChangedEventArgs(iOLDKey, Value))
            End If
        End Set
    End Property

    Public Overridable Overloads ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
        Get
            Dim iViewKeyExtension As String = ""
            ' With an extension "Sel" the result is the instance id followed by "(Sel)"; a missing
            ' context or an empty extension gives the bare instance id.
            If Not iDisplayContext Is Nothing AndAlso Not iDisplayContext.ViewKeyExtension = "" Then iViewKeyExtension = "(" & iDisplayContext.ViewKeyExtension & ")"
            Return _Instance + iViewKeyExtension
        End Get
    End Property

    Protected pIconId As Integer = QDgConstants.IconId.Nil
    Public Overridable Overloads ReadOnly Property IconId() As Integer Implements IQDDisplayable.IconId
        Get
            Return pIconId
        End Get
    End Property

    ''' <summary>
    ''' Private implementation of the interface member; subclasses change the text by overriding
    ''' _Text, which falls back to Key.
    ''' </summary>
    Private ReadOnly Property Text() As String Implements IQDDisplayable.Text
        Get
            Return _Text
        End Get
    End Property

    Protected Overridable ReadOnly Property _Text() As String
        Get
            Return Key
        End Get
    End Property

    ''' <summary>The objects below this one, shown and traced with it; none by default.</summary>
    Protected Overridable ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActionSource() As IQDDisplayable
        Get
            Return Me
        End Get
    End Property

    Protected Overridable Function ToDisplay(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayable.ToDisplay
        ToDisplay = ToDisplayHeader(cView, iDisplayContext)
        ' Details are drawn only when the header asked for display and the context reports changed
        ' details; otherwise the header result stands.
        If ToDisplay = QDeToDisplayResult.Display AndAlso iDisplayContext.RedisplayDetails.UsingChanged Then
            ToDisplay = ToDisplayDetail(cView, iDisplayContext)
        End If
    End Function

    Public Overridable Function ToDisplayViewGet(ByVal iDisplayContext As QDbDisplayContext, Optional ByVal iKeyExtension As String = "") As IQDView Implements IQDDisplayable.ToDisplayViewGet
        ' The caller's key extension is appended after the context part, so one model object can
        ' own several views in the same context.
        Dim iViewPoolId As String = ViewPoolId(iDisplayContext) & iKeyExtension
        Dim cView As IQDView
        If iDisplayContext.AreaType = QDeAreaType.FormulaEdit Then
            cView = QDbViewToken.Create(iDisplayContext, iViewPoolId)

        ElseIf iDisplayContext.AreaType = QDeAreaType.CellExternal Then
            cView = QDbViewCellRoot.Create(iDisplayContext, iViewPoolId)
        ElseIf iDisplayContext.AreaType = QDeAreaType.CellNormal Then
            cView = QDbViewCell.Create(iDisplayContext, iViewPoolId)

        Else
            ' Any area other than formula edit, external cell or normal cell gets a tree-node
            ' view.
            cView = QDbViewNode.Create(iDisplayContext, iViewPoolId)
        End If

        cView.ModelObject = Me
        Return cView
    End Function

    Public Overridable Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayable.ToDisplayHeader
        Dim cMessage As QDbMessage = Nothing

        Dim iAreaType As QDeAreaType = iDisplayContext.AreaType
        cView.ModelObject = Me
        cView.DisplayContext = iDisplayContext
        cView.IconId = IconId
        ' Cleared first so a message from an earlier refresh does not stay on the view when none
        ' is found now.
        cView.Message = Nothing

        ' Messages are looked up only when some error exists and only outside the message,
        ' property selector, debug and where-used areas.
        If QDbMessageManager.ErrorExist AndAlso Not (iAreaType = QDeAreaType.Message Or iAreaType = QDeAreaType.PropertySelector Or iAreaType = QDeAreaType.DebugView Or iAreaType = QDeAreaType.WhereUsedInfo) Then
            If QDbMessageManager.MessageList.CheckForMessage(Me, iAreaType, 0, cMessage) Then
                cView.Message = cMessage
            End If
        End If
        If QDgConstants.InstanceDebug Then
            ' In instance-debug mode the view text is prefixed with the class debug name.
            cView.Text = _Debug & "-" & cView.Key
        End If
        If cView.ModelObject Is Me Then
            ' ExpandOnNextRefresh is a one-shot request: it is handed to the view and cleared, so
            ' the next refresh falls back to the stored Expanded state.
            If ExpandOnNextRefresh Then
                cView.ExpandOnNextRefresh = True
                ExpandOnNextRefresh = False
            Else
                cView.Expanded = Expanded(iDisplayContext.AreaType)
            End If
        End If
        ' Focus and edit requests apply only to the area they name and are reset to Nil once used;
        ' a request for another area waits for a refresh of that area.
        If FocusOnNextRefresh = iDisplayContext.AreaType Then
            cView.FocusOnNextRefresh = True
            FocusOnNextRefresh = QDeAreaType.Nil
        End If
        If EditOnNextRefresh = iDisplayContext.AreaType Then
            cView.EditOnNextRefresh = True
            EditOnNextRefresh = QDeAreaType.Nil
        End If

        Return QDeToDisplayResult.Display
    End Function

    Public Overridable Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayableBase.ToDisplayDetail
        ToDisplayDetail = QDeToDisplayResult.Display
        ' Without dependents there is nothing more to draw and the result stays Display.
        If Not Deps Is Nothing Then
            ToDisplayDetail = Deps.ToDisplay(cView, iDisplayContext)
        End If
    End Function
#End Region

#Region "Command Allowed Check"
    Protected Sub ToCommandAllowed(ByVal iCondition As Boolean, ByRef cResult As QDeCommandAllowed)
        QDgGlobal.ToCommandAllowed(iCondition, cResult)
    End Sub

    Protected Sub ToCommandAllowed(ByVal iWantedResult As QDeCommandAllowed, ByRef cResult As QDeCommandAllowed)
        QDgGlobal.ToCommandAllowed(iWantedResult, cResult)
    End Sub

    ''' <summary>
    ''' In the base class only the "EditText" command is refused; for any other command cResult is
    ''' left as the caller passed it.
    ''' </summary>
    Public Overridable Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed) Implements IQDDisplayableBase.CommandAllowed
        ' Declared but not read here.
        Dim cQuery As QDbQuery = Nothing
        If iCommand.Name = "EditText" Then
            ToCommandAllowed(False, cResult)
        End If
    End Sub
#End Region

#Region "Context Menu"
    Public Overridable Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu) Implements IQDDisplayableBase.ContextMenu
        ' The Filter flag is added with Or, keeping any menu flags already set by the caller or by
        ' overrides.
        If iCommandContext.AreaType = QDeAreaType.FilterState Or iCommandContext.AreaType = QDeAreaType.FilterSpace Then
            cPopupMenu = cPopupMenu Or QDePopupMenu.Filter
        End If
    End Sub
#End Region

#Region "Text"
    Default Public Overridable ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String Implements IQDDisplayable.Description
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.TaskBarDescription
                    ' Both task bar texts are built from the ObjectName description, which in the
                    ' base class falls through to Case Else and gives the class debug name.
                    Return QDgGlobal.TextPool("084", "&1 tasks", Description(QDeDescriptionType.ObjectName))
                Case QDeDescriptionType.TaskBarDetails
                    Return QDgGlobal.DetailsEntry("130", "Selected", Description(QDeDescriptionType.ObjectName))
                Case Else
                    Return QDgDebug.DebugClassName(Me.GetType())
            End Select
        End Get
    End Property
#End Region

#Region "Multi-Select, Undo/Redo, copy/paste, delete"
    Public Overridable Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean Implements IQDDisplayable.IsMultiSelectAllowed
        Dim iType As System.Type = iIQDDisplayable.GetType
        ' Compares this object against the runtime type of the other selected object; the area
        ' type argument is not used here.
        Return QDgGlobal.TypeChecks.IsType(Me, iType, True)
    End Function

    Public Overridable Sub PrepareUndo(ByVal iView As IQDView) Implements IQDChangeable.PrepareUndo
        pUndoExpanded = iView.Expanded
    End Sub

    Public Overridable Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, ByRef cRedoBuffer As QDbUndoRedoBuffer) As Boolean Implements IQDChangeable.Undo
        ' The base class has nothing to undo and reports False.
        Return False
    End Function

    Public Overridable Function Redo(ByVal cRedoBuffer As QDbUndoRedoBuffer) As Boolean Implements IQDChangeable.Redo
        ' Redo reuses Undo, passing the redo buffer as both the source and the ByRef target, so a
        ' subclass that overrides Undo also gets Redo.
        Return Undo(cRedoBuffer, cRedoBuffer)
    End Function

    Public Overridable Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions Implements IQDChangeable.PasteAllowed
        ' Nil means paste is allowed in no position; Paste likewise does nothing and returns
        ' False.
        Return QDeRelativePositions.Nil
    End Function

    Public Overridable Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean Implements IQDChangeable.Paste
        Return False
    End Function

#End Region

#Region "Debuging support"
    Public Overridable Sub DebugViews() Implements IQDDisplayable.DebugViews
        Dim cViewList As QDcView = Nothing
        ' Passing Nothing lets OnViewsGet create the list; the views that answer ViewsGet add
        ' themselves before it is printed.
        OnViewsGet(cViewList)
        cViewList.DebugOutput()
    End Sub

    Public Overridable ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            Return (String.Format("{0:10}", QDgDebug.DebugClassName(Me.GetType())))
        End Get
    End Property

    Public Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub

    Public Overridable Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        ' Writes this object's line, then each dependent one level deeper; the recursion through
        ' DebugProtocol covers the whole subtree below Deps.
        cProtocol.WriteLine(_Debug)
        If Not Deps Is Nothing Then
            Dim Current As IQDDebugSupport
            cProtocol.Indent()
            For Each Current In Deps
                Current.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If
    End Sub

    Public Sub DebugTree() Implements IQDDebugSupport.DebugTree
        QDgDebug.DebugTree(Me)
    End Sub

    Protected Overridable Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
        iParent.Text = _Debug
        iParent.ModelObject = Me
        If Not Deps Is Nothing Then
            Dim Current As IQDDebugSupport
            For Each Current In Deps
                ' A new node per dependent is filled by that dependent, which recurses into its
                ' own Deps, and is then attached under the parent.
                Dim cTreeNode As New QDbProtocolNode
                Current.DebugTreeNode(cTreeNode)
                iParent.Nodes.Add(cTreeNode)
            Next
        End If
    End Sub
#End Region

#Region "Query Agent, Messages, Trace from Query Agent->Model"

#Region "Query Agent Trace -> Model messages"
    Private mMessageList As QDcMessage = Nothing
    Public ReadOnly Property HasMessages() As Boolean
        Get
            ' Reads the field directly so that asking does not create an empty list, as the
            ' MessageList getter would.
            HasMessages = Not mMessageList Is Nothing AndAlso mMessageList.Count > 0
        End Get
    End Property

    Public ReadOnly Property MessageList() As QDcMessage
        Get
            ' Created lazily on first access; callers that only want to test for messages should
            ' use HasMessages.
            If mMessageList Is Nothing Then mMessageList = New QDcMessage(QDgGlobal.DisplayClassAndMethod)
            Return mMessageList
        End Get
    End Property
#End Region

#Region "Error Handling: Repair, Error Bag"
    Private mErrorBag As Hashtable
    ''' <summary>
    ''' Created on first access; IsRepaired reads the field directly so that checking it does not
    ''' create an empty bag.
    ''' </summary>
    ReadOnly Property ErrorBag As Hashtable
        Get
            If mErrorBag Is Nothing Then mErrorBag = New Hashtable
            Return mErrorBag
        End Get
    End Property

    ReadOnly Property IsRepaired As Boolean
        Get
            ' An object counts as repaired as soon as its error bag holds at least one entry.
            Return mErrorBag IsNot Nothing AndAlso mErrorBag.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Empty in the base class, for subclasses to override.
    ''' </summary>
    Public Overridable Sub RepairFinish()
        ' hook
    End Sub
    Public Sub RepairReset()
        ' Dropping both references makes the next access of ErrorBag or MessageList start fresh,
        ' and IsRepaired and HasMessages become False.
        mErrorBag = Nothing
        mMessageList = Nothing
    End Sub

    Public Overridable ReadOnly Property ReDisplayOnError() As Boolean
        Get
            ' The base class always asks for a redisplay on error; subclasses may override this.
            Return True
        End Get
    End Property

#End Region

#End Region
#End Region
End Class

#End Region
