' Defines three small interfaces and the abstract base class that query designer model objects
' build on. On construction each object gets a fresh instance id and a virtual key, and KeyChanged
' fires whenever the key later changes. Display runs through ToDisplay, which calls
' ToDisplayHeader and then, when the context's RedisplayDetails.UsingChanged is set,
' ToDisplayDetail, which hands off to the Deps collection. The one-shot expand, focus and edit
' flags are consumed by ToDisplayHeader for the matching area type. Clone copies members, assigns
' a new instance id and drops event subscribers, while undo, paste and debugging get base
' behaviour here.
Option Explicit On 
Option Strict On

Public Interface IQDIconId
    ReadOnly Property IconId() As Integer
End Interface

''' <summary>
''' Adds an IsDisposing notification on top of IDisposable, so listeners are told when the object is
''' being disposed.
''' </summary>
Public Interface IQDDisposable
    Inherits IDisposable

    Event IsDisposing(ByVal iSource As Object, ByVal iEventArgs As QDaDisposeEventArgs)
End Interface

Public Interface IQDSortable
    ReadOnly Property SortIndex() As Integer
End Interface


Partial Friend MustInherit Class QDbModelBase
    Implements ICloneable
    Implements IQDCollectionEntry
    Implements IQDDebugSupport
    Implements IQDDisplayable
    Implements IQDChangeable

#Region "Declarations"

    ''' <summary>
    ''' Captured from the view by PrepareUndo; the base Undo does not read it.
    ''' </summary>
    Protected pUndoExpanded As Boolean

#End Region

#Region "Constructors and inits"

    Public Event KeyChanged(ByVal iSource As Object, ByVal iEventArgs As QDaKeyChangedEventArgs) Implements IQDCollectionEntry.KeyChanged, IQDDisplayable.KeyChanged
    ' event in order to call it in the complete object hierarchi from outside
    Public Event RedisplayNecessary(ByVal iSource As Object, ByVal iEventArgs As QDaChangeDetailEventArgs) Implements IQDDisplayable.RedisplayNecessary
    Public Event ViewsGet(ByVal iSource As Object, ByRef cViewlist As QDcView) Implements IQDDisplayable.ViewsGet
    ''' <summary>
    ''' Setting the hidden delegate fields behind the four events to Nothing detaches every
    ''' subscriber at once. Clone relies on this, because MemberwiseClone would otherwise copy the
    ''' original's listeners into the copy.
    ''' </summary>
    Protected Overridable Sub RemoveEventHandlers()
        IsDisposingEvent = Nothing
        KeyChangedEvent = Nothing
        RedisplayNecessaryEvent = Nothing
        ViewsGetEvent = Nothing
    End Sub

    Protected Overridable Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub

    Protected Overridable Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub

    Public Overridable Sub OnRedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs) Implements IQDDisplayable.OnRedisplayNecessary
        RaiseEvent RedisplayNecessary(Me, iEventArgs)
    End Sub

    ''' <summary>
    ''' A Nothing list is created here, so ViewsGet handlers always receive a list to fill, and the
    ''' caller gets it back through ByRef. DebugViews depends on this to call DebugOutput without a
    ''' null check.
    ''' </summary>
    Protected Overridable Sub OnViewsGet(ByRef cViewlist As QDcView) Implements IQDDisplayable.OnViewsGet
        If cViewlist Is Nothing Then
            cViewlist = New QDcView(QDgGlobal.DisplayClassAndMethod & "- ViewList")
        End If
        RaiseEvent ViewsGet(Me, cViewlist)
    End Sub

    ''' <summary>
    ''' The instance id feeds ViewPoolId, and the key starts as a virtual key from QDgGlobal.
    ''' </summary>
    Public Sub New()
        _Instance = QDgGlobal.NewInstanceId()

        pKey = QDgGlobal.NewVirtualKey
    End Sub

    Protected Property IsReloaded() As Boolean
        Get
            IsReloaded = mIsReloaded
        End Get
        Set(ByVal Value As Boolean)
            mIsReloaded = Value
        End Set
    End Property

    Public Overridable Property ExpandOnNextRefresh() As Boolean
        Get
            ExpandOnNextRefresh = mExpandOnNextRefresh
        End Get
        Set(ByVal Value As Boolean)
            mExpandOnNextRefresh = Value
        End Set
    End Property

    Public Overloads Property FocusOnNextRefresh() As QDeAreaType
        Get
            FocusOnNextRefresh = mFocusOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mFocusOnNextRefresh = Value
        End Set
    End Property
    '  Setting edit on next refresh also set focus
    Public Property EditOnNextRefresh() As QDeAreaType
        Get
            EditOnNextRefresh = mEditOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mEditOnNextRefresh = Value
            ' Setting Nil clears only the edit request and leaves any pending focus request in
            ' place.
            If Value <> QDeAreaType.Nil Then
                ' set focus
                FocusOnNextRefresh = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The area type argument is ignored here, so all areas share one expanded flag.
    ''' </summary>
    Public Overridable Overloads Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean
        Get
            Expanded = mExpanded
        End Get
        Set(ByVal value As Boolean)
            mExpanded = value
        End Set
    End Property

    ''' <summary>
    ''' The copy is shallow, so reference fields are shared with the original and the key is copied
    ''' unchanged. Only the instance id is new, which gives the clone its own view pool id.
    ''' </summary>
    Public Overridable Function Clone() As Object Implements ICloneable.Clone
        Clone = MemberwiseClone()
        CType(Clone, QDbModelBase)._Instance = QDgGlobal.NewInstanceId()
        CType(Clone, QDbModelBase).RemoveEventHandlers()
    End Function

    Public Sub Dispose()

        ' Suppressing finalization after the managed cleanup follows the standard dispose pattern.
        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

        ' Listeners hear IsDisposing only on the explicit path; a call with False raises nothing.
        If disposing Then
            RaiseEvent IsDisposing(Me, QDaDisposeEventArgs.Empty)
        End If

    End Sub

#End Region

#Region "Keys and displaying"

    Public Overridable Property Key() As String Implements IQDCollectionEntry.Key
        Get
            Key = pKey
        End Get
        Set(ByVal Value As String)
            Dim OldKey As String
            ' Assigning the same key raises no event. Otherwise the old key is kept before it is
            ' overwritten, so changing "A" to "B" raises KeyChanged with "A" and "B".
            If Value <> pKey Then
                OldKey = pKey
                pKey = Value
                OnKeyChanged(New QDaKeyChangedEventArgs(OldKey, Value))
            End If
        End Set
    End Property

    Private ReadOnly Property IQDDisplayable_Key() As String Implements IQDDisplayable.Key
        Get
            Return Key
        End Get
    End Property

    Public Overridable ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String Implements IQDDisplayable.ViewPoolId
        Get
            ' For example, instance 17 with view key extension Grid gives "17(Grid)". A Nothing
            ' context or an empty extension gives just "17".
            Dim lViewKeyExtension As String = ""

            If Not (iDisplayContext Is Nothing) Then
                If iDisplayContext.ViewKeyExtension <> "" Then
                    lViewKeyExtension = "(" + iDisplayContext.ViewKeyExtension + ")"
                End If
            End If

            Return _Instance & lViewKeyExtension

        End Get
    End Property

    Public Overridable ReadOnly Property IconId() As Integer Implements IQDDisplayable.IconId
        Get
            IconId = pIconId
        End Get
    End Property

    Private ReadOnly Property Text() As String Implements IQDDisplayable.Text
        Get
            ' The displayed text is simply the key.
            Text = Key
        End Get
    End Property

    Public ReadOnly Property ActionSource() As IQDDisplayable Implements IQDDisplayable.ActionSource
        Get
            Return Me
        End Get
    End Property

    ' general treatment before views are displayed
    Protected Overridable Function ToDisplay(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayable.ToDisplay

        ' The header step always runs. The detail step runs only if the header returned Display
        ' and the context asks for changed details, so an override that returns something other
        ' than Display skips the dependents.
        Dim ToDisplayResult As QDeToDisplayResult = ToDisplayHeader(cView, iDisplayContext)
        If ToDisplayResult = QDeToDisplayResult.Display AndAlso
            iDisplayContext.RedisplayDetails.UsingChanged Then
            ToDisplayResult = ToDisplayDetail(cView, iDisplayContext)
        End If
        Return ToDisplayResult

    End Function

    Public Overridable Function ToDisplayViewGet(ByVal iDisplayContext As QDbDisplayContext, _
                                                 Optional ByVal iKeyExtension As String = "") As IQDView

        ' The pool id plus the extension lets one object own several distinct views. The view
        ' class is chosen by area type: a token for formula editing, a cell root for external
        ' cells, a cell for normal cells, and a node for any other area.
        Dim ViewKey As String = ViewPoolId(iDisplayContext) & iKeyExtension
        If iDisplayContext.AreaType = QDeAreaType.FormulaEdit Then
            ToDisplayViewGet = QDbViewToken.Create(iDisplayContext, ViewKey)
        ElseIf iDisplayContext.AreaType = QDeAreaType.CellExternal Then
            ToDisplayViewGet = QDbViewCellRoot.Create(iDisplayContext, ViewKey)
        ElseIf iDisplayContext.AreaType = QDeAreaType.CellNormal Then
            ToDisplayViewGet = QDbViewCell.Create(iDisplayContext, ViewKey)
        Else
            ToDisplayViewGet = QDbViewNode.Create(iDisplayContext, ViewKey)
        End If
        ToDisplayViewGet.ModelObject = Me

    End Function

    Public Overridable Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lMessageText As QDbMessage = Nothing
        Dim lAreaType As Types.QDeAreaType = iDisplayContext.AreaType

        cView.ModelObject = Me
        cView.DisplayContext = iDisplayContext
        cView.IconId = IconId
        ' The message is cleared first so a stale message does not survive a redisplay where no
        ' message is found.
        cView.Message = Nothing
        ' Messages are looked up only while errors exist, and never in the message, property
        ' selector, debug or where-used areas.
        If QDbMessageManager.ErrorExist AndAlso
           lAreaType <> QDeAreaType.Message AndAlso
           lAreaType <> QDeAreaType.PropertySelector AndAlso
           lAreaType <> QDeAreaType.DebugView AndAlso
           lAreaType <> QDeAreaType.WhereUsedInfo Then

            If QDbMessageManager.MessageList.CheckForMessage(Me, lAreaType, 0, lMessageText) Then
                cView.Message = lMessageText
            End If
        End If

        ' With instance debugging on, the view text becomes the debug class name, a dash and the
        ' view key.
        If Not QDgConstants.InstanceDebug Then
        Else
            cView.Text = _Debug + "-" + cView.Key
        End If

        If cView.ModelObject Is Me Then
            ' Expand-on-next-refresh is one-shot: it is passed to the view and cleared here.
            ' Otherwise the view takes the stored expanded state.
            If ExpandOnNextRefresh Then
                cView.ExpandOnNextRefresh = True
                ExpandOnNextRefresh = False
            Else
                cView.Expanded = Expanded(iDisplayContext.AreaType)
            End If
        End If
        ' Focus and edit requests fire only in the area type they name and are then reset to Nil.
        ' A refresh of another area leaves them pending.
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

    Public Overridable Function ToDisplayDetail(ByVal cView As IQDView, _
                                                ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        'Provide Dependent objects
        '-------------------------
        ToDisplayDetail = QDeToDisplayResult.Display
        ' Without dependents the detail step always reports Display.
        If Not (Deps Is Nothing) Then
            ToDisplayDetail = Deps.ToDisplay(cView, iDisplayContext)
        End If

    End Function

#End Region

#Region "Commands and handle command"

    Protected Sub ToCommandAllowed(ByVal iCondition As Boolean, _
                                     ByRef cResult As Types.QDeCommandAllowed)
        ' Both overloads forward to QDgGlobal, which folds the condition or wanted result into
        ' cResult in place.
        QDgGlobal.ToCommandAllowed(iCondition, cResult)
    End Sub

    Protected Sub ToCommandAllowed(ByVal iWantedResult As QDeCommandAllowed, _
                                     ByRef cResult As QDeCommandAllowed)
        QDgGlobal.ToCommandAllowed(iWantedResult, cResult)
    End Sub

    Public Overridable Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                          ByVal iCommandContext As QDbCommandContext, _
                                          ByRef cResult As QDeCommandAllowed)

        Dim lQuery As QDbQuery = Nothing

        ' EditText is disallowed for every object unless an override changes cResult afterwards.
        If iCommand.Name = "EditText" Then
            ToCommandAllowed(False, cResult)
        End If

        ' This applies only when the achieved access is at or below ReadIsOk. For a query
        ' receiving ChangeEditDisplay, cResult is left untouched here. Every other command is
        ' gated by IsQueryDisplayModeEnabled.
        If iCommand.CurrentQuery.AccessAchieved <= QDeRoleNeeded.ReadIsOk Then
            If TypeOf (Me) Is QDbQuery AndAlso iCommand.Name = "ChangeEditDisplay" Then
                ' switch on only allowed for disabled queries
                lQuery = CType(Me, QDbQuery)
            Else
                ' general check for disabled querys
                ToCommandAllowed(iCommand.IsQueryDisplayModeEnabled, cResult)
            End If
        End If
    End Sub

    Public Overridable Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                       ByRef cPopupMenu As QDePopupMenu)

        If iCommandContext.AreaType = QDeAreaType.FilterState _
            Or iCommandContext.AreaType = QDeAreaType.FilterSpace Then
            ' Or adds the Filter flag and keeps any flags already set in cPopupMenu.
            cPopupMenu = cPopupMenu Or QDePopupMenu.Filter
        End If

    End Sub

#End Region

#Region "Description of objects"

    Public Overridable ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.TaskBarDescription
                    ' Both task bar texts are built from the ObjectName description, which falls
                    ' to the Case Else class name unless a derived class overrides Description.
                    ' The text pool fills the "&1" placeholder with that name.
                    Return QDgGlobal.TextPool("084", "&1 tasks", Description(QDeDescriptionType.ObjectName))
                Case QDeDescriptionType.TaskBarDetails
                    Return QDgGlobal.DetailsEntry("130", "Selected", Description(QDeDescriptionType.ObjectName))
                Case Else
                    Return QDgDebug.DebugClassName(Me.GetType())
            End Select
        End Get
    End Property

    Public Overridable Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, _
                                                     Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
        ' Multi-select is allowed only with objects of exactly the same runtime type, so a
        ' subclass instance does not match. The area type is ignored.
        Dim MyType As Type = iIQDDisplayable.GetType()
        Return (Me.GetType() Is MyType)
    End Function

#End Region

#Region "Undo / Redo"
    Public Overridable Sub PrepareUndo(ByVal iView As IQDView)
        pUndoExpanded = iView.Expanded
    End Sub

    Public Overridable Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, _
                                     ByRef cRedoBuffer As QDbUndoRedoBuffer) As Boolean
        Return False
    End Function

    Public Overridable Function Redo(ByVal cRedoBuffer As QDbUndoRedoBuffer) As Boolean
        ' Redo reuses Undo with the redo buffer in both roles, so in the base class it returns
        ' False like Undo.
        Return Undo(cRedoBuffer, cRedoBuffer)
    End Function

#End Region

#Region "Cut, copy and paste"

    Public Overridable Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        ' Nil reports that no paste position is accepted.
        Return QDeRelativePositions.Nil
    End Function

    Public Overridable Function Paste(ByVal iPasteInfo As QDbPasteInfo, _
                                             ByVal iRelativePosition As QDeRelativePositions, _
                                             ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Return False
    End Function

#End Region

#Region "Debugging"

    Public Overridable Sub DebugViews()

        Dim ViewList As QDcView = Nothing

        ' ViewList starts as Nothing; OnViewsGet creates it before the handlers fill it.
        OnViewsGet(ViewList)
        ViewList.DebugOutput()
    End Sub

    Public Overridable ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            ' The text is the debug class name of the runtime type, not of this base class.
            Return String.Format("{0:10}", QDgDebug.DebugClassName(Me.GetType()))
        End Get
    End Property

    Public Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub

    Public Overridable Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        ' Needs refinement in derived classes - overrides should call base class
        cProtocol.WriteLine(_Debug)
        If Not Deps Is Nothing Then
            cProtocol.Indent()
            Dim lChild As IQDDebugSupport
            For Each lChild In Deps
                lChild.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If

    End Sub

    Public Sub DebugTree() Implements IQDDebugSupport.DebugTree
        QDgDebug.DebugTree(Me)
    End Sub

    Protected Overridable Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode

        ' Fills the given node, then builds and attaches a new child node for each dependent,
        ' recursively.
        iParent.Text = _Debug
        iParent.ModelObject = Me
        If Not Deps Is Nothing Then
            Dim lChild As IQDDebugSupport
            Dim lNewNode As QDbProtocolNode
            For Each lChild In Deps
                lNewNode = New QDbProtocolNode()
                lChild.DebugTreeNode(lNewNode)
                iParent.Nodes.Add(lNewNode)
            Next
        End If

    End Sub

#End Region

#Region "Message handling"

    'Used by domain objects only
    Public ReadOnly Property HasMessages() As Boolean
        Get
            ' True only when the list exists and holds at least one message. Unlike MessageList,
            ' this check does not create the list.
            Return Not (mMessageList Is Nothing OrElse mMessageList.Count <= 0)
        End Get
    End Property

    Public ReadOnly Property MessageList() As QDcMessage
        Get
            ' The list is created lazily on first access, so objects that never get messages do
            ' not allocate one.
            If mMessageList Is Nothing Then
                mMessageList = New QDcMessage(QDgGlobal.DisplayClassAndMethod)
            End If
            Return mMessageList
        End Get
    End Property

#End Region

End Class
