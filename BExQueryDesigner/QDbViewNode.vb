' Models a single node of a header tree control as one view of a model object, and keeps the
' node's text, icon, styling and children in line with that object. Nodes are pooled by a key made
' from the area type and instance id, so Create and the model-driven Add return the existing node
' for a key before building a new one. A model object reaches its views through three event
' subscriptions: redisplay requests, disposal and a view-collection query. Redisplay asks the
' model object to render into the node and then has the owning tree rebuild the child nodes.
' Lazily filled branches keep a "Loading..." placeholder child so that the expand glyph stays
' visible until real children arrive.
Imports System.Collections
Imports sapL = dramevel.bi.et.common.appl.Log
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel

Friend Class QDbViewNode
    Inherits TreeNodeAdv
#Region " IQDView implementation "
    Implements IQDView
    ''' <summary>
    ''' Only ever reset to False here; the Expander getter reports a pending lazy load only while
    ''' this stays False.
    ''' </summary>
    Private ExpandedOnce As Boolean

    Private mIsDisposed As Boolean
    Private mIsDisposing As Boolean
    Private mUndoSource As IQDChangeable
    Private mModelObject As IQDDisplayable
    Private mDisplayContext As QDbDisplayContext
    Private mInfoObjectType As QDeInfoObjectType

    Private mKey As String

    Private mBold As Boolean
    Private mIconId As Integer
    Private mReadOnly As Boolean
    Private mTree As QDuHeaderTree
    ''' <summary>
    ''' Per-node refresh flags read by the tree during a redisplay; this class stores them but never
    ''' acts on them itself.
    ''' </summary>
    Private mExpanded As Boolean = False
    Private mExpander As Boolean = False
    Private mExpandOnNextRefresh As Boolean = False
    Private mFocusOnNextRefresh As Boolean = False
    Private mEditOnNextRefresh As Boolean = False
    ''' <summary>
    ''' Set by UpdateNode when the display text has a line feed and the node height was measured for
    ''' several lines.
    ''' </summary>
    Private mRenderMultiline As Boolean = False
    Private mName As String
    Private mText As String
    Private mUID As String
    ''' <summary>
    ''' When True, Redisplay returns at once; the placeholder nodes built by Add set this.
    ''' </summary>
    Private mSuppressRefresh As Boolean

    ''' <summary>
    ''' Declared WithEvents so that NodesChangedHandler receives CollectionChanged from the node's
    ''' own child collection; Init points it at Me.Nodes.
    ''' </summary>
    Private WithEvents mNodes As TreeNodeAdvCollection

    Public AllowedDropPositions As QDeRelativePositions

    Protected pIsInClipboard As Boolean
    Protected pIsHidden As Boolean

    Protected pMessageType As QDeMessageType
    Protected pMessage As QDbMessage

    Private mIsInactive As Boolean = False

    ''' <summary>
    ''' Setting the compiler-generated event backing fields to Nothing drops every subscriber at
    ''' once, so that disposal releases listeners without needing their delegates.
    ''' </summary>
    Protected Sub RemoveEventHandlers()
        KeyChangedEvent = Nothing
        IsDisposingEvent = Nothing
        RedisplayNecessaryEvent = Nothing
    End Sub

    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
    Protected Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub

    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing
    Protected Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub

    Public Event RedisplayNecessary As IQDView.RedisplayNecessaryEventHandler Implements IQDView.RedisplayNecessary
    Public Sub OnRedisplayNecessary(ByVal iChangeDetail As QDaChangeDetailEventArgs)
        RaiseEvent RedisplayNecessary(Me, iChangeDetail)
    End Sub
#End Region

#Region " Icons "
    ''' <summary>
    ''' Nil, the default, gives folder images that switch between open and closed states; any other
    ''' id is used for all three states, so the image never changes on expand.
    ''' </summary>
    Private Sub InitIconId(Optional ByVal iIconId As Integer = QDgConstants.IconId.Nil)
        If iIconId = QDgConstants.IconId.Nil Then
            Me.NodeStyle.OpenImgIndex = QDgConstants.IconId.OpenFolder
            Me.NodeStyle.ClosedImgIndex = QDgConstants.IconId.ClosedFolder
            Me.NodeStyle.NoChildrenImgIndex = QDgConstants.IconId.ClosedFolder
        Else
            Me.NodeStyle.OpenImgIndex = iIconId
            Me.NodeStyle.ClosedImgIndex = iIconId
            Me.NodeStyle.NoChildrenImgIndex = iIconId
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Registers the node with the view manager, applies the default folder icons and stores the
    ''' key in Tag so that code holding only a TreeNodeAdv can get the pool key back.
    ''' </summary>
    Private Sub Init(ByVal iKey As String)
        mKey = iKey
        mIsDisposed = False
        mNodes = Me.Nodes

        QDbViewManager.AddViewHandler(Me)

        InitIconId()

        Me.Tag = mKey
    End Sub

    ''' <summary>
    ''' Creates the instance of the class QDbViewNode.
    ''' </summary>
    ''' <param name="iKey">If iInstanceId is the empty string, it is a Key representing ONE VieNode of all VieNodes that map to the same ModelObject.
    ''' If iInstanceId is not the empty string then all viewnodes having the same ModelObject and the same iInstanceId</param>
    Protected Sub New(ByVal iKey As String)
        MyBase.new()
        Init(iKey)
    End Sub

    ''' <summary>
    ''' Returns a pooled node for the area type and instance id, and builds and registers one only
    ''' on a miss, so two calls with the same inputs give the same instance. DisplayContext is set
    ''' only on a new node; a reused node keeps its first context.
    ''' </summary>
    Public Shared Function Create(ByVal iDisplayContext As QDbDisplayContext, ByVal iInstanceId As String) As QDbViewNode
        Dim lKey As String

        ' Debug views get a new virtual key each time, so they are never shared through the pool.
        If iDisplayContext.AreaType = QDeAreaType.DebugView Then
            lKey = QDgGlobal.NewVirtualKey
        Else
            If iDisplayContext.ViewKeyExtension = "" Then
                lKey = QDbViewManager.ViewPoolKey(iDisplayContext.AreaType, iInstanceId)
            Else
                lKey = QDbViewManager.ViewPoolKey(iDisplayContext.AreaType, iInstanceId & "(" & iDisplayContext.ViewKeyExtension & ")")
            End If
        End If

        Dim lViewNode As IQDView = QDbViewManager.ViewPool.Item(lKey)
        If lViewNode Is Nothing Then
            lViewNode = New QDbViewNode(lKey)
            lViewNode.DisplayContext = iDisplayContext
            QDbViewManager.ViewPool.Add(lViewNode, False)
        End If
        Return CType(lViewNode, QDbViewNode)
    End Function

    ''' <summary>
    ''' Builds a disabled, unpooled placeholder with a new virtual key, the wait icon and the
    ''' "Loading..." text from the text pool.
    ''' </summary>
    Public Shared Function CreateLoadInfo() As QDbViewNode
        Dim lViewNode As QDbViewNode
        lViewNode = New QDbViewNode(QDgGlobal.NewVirtualKey)

        lViewNode.Text = QDgGlobal.TextPool("224", "Loading...")
        lViewNode.IconId = QDgConstants.IconId.Wait
        lViewNode.Enabled = False
        Return lViewNode
    End Function

    ''' <summary>
    ''' Gives False, the Boolean default, when the node is not in a tree view.
    ''' </summary>
    Public ReadOnly Property IsRoot() As Boolean
        Get
            If Not Me.TreeView Is Nothing Then
                Return Me.TreeView.Root Is Me
            End If
        End Get
    End Property

    Public Property IsInClipboard() As Boolean Implements IQDView.IsInClipboard
        Get
            Return pIsInClipboard
        End Get
        Set(ByVal value As Boolean)
            If pIsInClipboard <> value Then
                pIsInClipboard = value
                UpdateNode()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the root node's stored tree is used: any node with a parent walks up the parent chain,
    ''' casting each parent to QDbViewNode, until it reaches the node with no parent.
    ''' </summary>
    Public Property Tree() As QDuHeaderTree
        Get
            If Me.Parent Is Nothing Then
                Return mTree
            Else
                Return (CType(Me.Parent, QDbViewNode)).Tree
            End If
        End Get
        Set(ByVal Value As QDuHeaderTree)
            If mTree Is Value Then Exit Property
            mTree = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts from the raw Text. When a technical name is present, or UID presentation is on, and
    ''' the node has a tree, the global formatter combines name, text and optionally UID using the
    ''' tree's presentation setting. Without a tree the raw Text is returned unchanged.
    ''' </summary>
    Public Function GetDisplayText() As String
        Dim lText As String

        lText = Me.Text()

        If Me.Name <> "" Then
            If Not Tree Is Nothing Then
                If QDgCapabilities.IsTechnicalNamePresentationUID() Then
                    lText = QDgGlobal.GetDisplayText(Me.Name, Me.Text, Me.UID, Tree.TechnicalNamePresentation)
                Else
                    lText = QDgGlobal.GetDisplayText(Me.Name, Me.Text, Tree.TechnicalNamePresentation)
                End If
            End If
        ElseIf QDgCapabilities.IsTechnicalNamePresentationUID() AndAlso Tree IsNot Nothing Then
            lText = QDgGlobal.GetDisplayText(Me.Name, Me.Text, Me.UID, Tree.TechnicalNamePresentation)
        End If
        Return lText
    End Function

    ''' <summary>
    ''' Rebuilds the visible label and style from Text, Name and UID; the setters for those
    ''' properties call it whenever their value changes.
    ''' </summary>
    Public Sub UpdateNode()
        Dim lText As String

        lText = GetDisplayText()

        mRenderMultiline = False
        If Not Me.TreeView Is Nothing Then
            ' A line feed switches to measured height: the string is measured with the tree's font
            ' on a Graphics made from the control handle, and that height replaces the standard
            ' item height.
            If Not lText Is Nothing AndAlso lText.IndexOf(vbLf) > -1 Then
                Dim lSize As Size
                Using lGraphics As Graphics = Graphics.FromHwnd(Me.TreeView.Handle)
                    lSize = lGraphics.MeasureString(lText, TreeView.Font).ToSize()
                End Using

                Me.Height = lSize.Height
                mRenderMultiline = True
            Else
                Me.Height = TreeView.ItemHeight
            End If
        End If

        ' The root's base text is left untouched, so only non-root nodes show the composed display
        ' text.
        If Not Me.IsRoot() Then
            Me.BaseText = lText
        End If
        ' The inactive check comes last so that SlateGray wins over the read-only gray when both
        ' apply. The ReadOnly and IsInactive setters do not call this method, so their changes
        ' show at the next UpdateNode.
        If [ReadOnly] Then
            Me.NodeStyle.TextColor = Color.Gray
        Else
            Me.NodeStyle.ResetTextColor()
        End If
        If IsInactive Then
            Me.NodeStyle.TextColor = Color.SlateGray
        End If
    End Sub

    Public Function RenderMultiline() As Boolean
        Return mRenderMultiline
    End Function

    ' handles changes in the ModelObject
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iChangeDetails As QDaChangeDetailEventArgs)
        ' Redisplay requests are passed on to this node's own listeners, apart from the one
        ' combination below.
        Dim lDoRedisplay As Boolean = True
        If DisplayContext.AreaType = QDeAreaType.FormulaOperands AndAlso TypeOf iSender Is QDbStructureMemberFormula AndAlso TypeOf ModelObject Is QDbStructure Then
            'struktureinschraenkung woher und nicht operand
            lDoRedisplay = False
        End If
        If lDoRedisplay Then
            OnRedisplayNecessary(iChangeDetails)
        End If
    End Sub

    ' handles disposal of the Me.ModelObject
    Private Sub IsDisposingHandler(ByVal iSender As IQDCollectionEntry, ByVal iE As QDaDisposeEventArgs)
        ' Disposal of the model object disposes this node as well, except for the case described
        ' in the comment below.
        Dim lDoDisposing As Boolean = True
        If iE.RemoveQueryElementsOnly AndAlso QDgGlobal.AreaChecks.AreaIsInfoProvider(DisplayContext) Then
            'Info provider view only kept with dispose command at designtime (not when structure element is removed)
            lDoDisposing = False
        End If
        If lDoDisposing Then
            Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Answers a model object's request for its views by adding this node to the list it passed in.
    ''' </summary>
    Private Sub ViewsGetHandler(ByVal iSender As Object, ByVal cViewList As QDcView)
        cViewList.Add(Me, True)
    End Sub

    ''' <summary>
    ''' Removes the handlers first because AddHandler would otherwise attach the same delegate twice
    ''' and cause double redisplays. Passing False leaves the disposal subscription alone.
    ''' </summary>
    Public Sub RegisterModelObjectEvents(ByVal iDisplayable As IQDDisplayable, Optional ByVal iWithDisposing As Boolean = True)
        UnregisterModelObjectEvents(iDisplayable, iWithDisposing)
        If iDisplayable IsNot Nothing Then
            AddHandler iDisplayable.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            AddHandler iDisplayable.ViewsGet, AddressOf ViewsGetHandler
            If iWithDisposing Then
                AddHandler iDisplayable.IsDisposing, AddressOf IsDisposingHandler
            End If
        End If
    End Sub

    Public Sub UnregisterModelObjectEvents(ByVal iDisplayable As IQDDisplayable, Optional ByVal iWithDisposing As Boolean = True)
        If iDisplayable IsNot Nothing Then
            RemoveHandler iDisplayable.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            RemoveHandler iDisplayable.ViewsGet, AddressOf ViewsGetHandler
            If iWithDisposing Then
                RemoveHandler iDisplayable.IsDisposing, AddressOf IsDisposingHandler
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clear and forward touch only the redisplay and view-query events, so this node still reacts
    ''' to disposal of iDisplayable.
    ''' </summary>
    Private Sub RedisplayClearEvents(ByVal iDisplayable As IQDDisplayable) Implements IQDView.RedisplayClearEvents
        UnregisterModelObjectEvents(iDisplayable, False)
    End Sub

    Private Sub RedisplayForwardEvents(ByVal iDisplayable As IQDDisplayable) Implements IQDView.RedisplayForwardEvents
        RegisterModelObjectEvents(iDisplayable, False)
    End Sub


    ''' <summary>
    ''' The model object fills lAllowed by reference; only Yes counts as allowed. With no model
    ''' object the function returns False, the default.
    ''' </summary>
    Public Function CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext) As Boolean Implements IQDView.CommandAllowed
        Dim lAllowed As QDeCommandAllowed
        If Not ModelObject Is Nothing Then
            ModelObject.CommandAllowed(iCommand, iCommandContext, lAllowed)
            Return lAllowed = QDeCommandAllowed.Yes
        End If
    End Function

    ''' <summary>
    ''' Delegates the menu choice to the model object; with no model object the enum's default value
    ''' is returned.
    ''' </summary>
    Public Overridable Function PopupMenu(ByVal iCommandContext As QDbCommandContext) As QDePopupMenu Implements IQDView.PopupMenu
        If Not ModelObject Is Nothing Then
            Dim lResult As QDePopupMenu
            ModelObject.ContextMenu(iCommandContext, lResult)
            Return lResult
        End If
    End Function

    ''' <summary>
    ''' Walks the subtree depth first, asking each model object that supports change tracking to
    ''' prepare undo for its view; every child is treated as an IQDView.
    ''' </summary>
    Public Sub PrepareUndo() Implements IQDView.PrepareUndo
        Dim lView As IQDView
        If TypeOf ModelObject Is IQDChangeable Then
            CType(ModelObject, IQDChangeable).PrepareUndo(Me)
        End If

        For Each lView In Me.Nodes
            lView.PrepareUndo()
        Next

    End Sub
#Region " Text "
    ''' <summary>
    ''' Reaches the label that TreeNodeAdv actually draws, which this class's own Text shadows.
    ''' </summary>
    Private Shadows Property BaseText() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the raw text without name decoration; what the user sees is built by UpdateNode.
    ''' </summary>
    Public Overridable Shadows Property Text() As String Implements IQDView.Text
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            ' In VB, Nothing compares equal to "", so without the second condition assigning "" to
            ' a node whose text was never set would be skipped and mText would stay Nothing.
            If Me.Text <> Value OrElse (mText Is Nothing AndAlso Value = "") Then
                mText = Value
                UpdateNode()
            End If
        End Set
    End Property

#End Region

#Region " Name "
    Public Overridable Property Name() As String Implements IQDView.Name
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            ' As with Text, assigning "" while mName is Nothing counts as no change and does not
            ' refresh.
            If mName <> Value Then
                mName = Value
                UpdateNode()
            End If
        End Set
    End Property

#End Region

#Region " UID "
    Public Overridable Property UID() As String
        Get
            Return mUID
        End Get
        Set(ByVal Value As String)
            If mUID <> Value Then
                mUID = Value
                UpdateNode()
            End If
        End Set
    End Property

#End Region

#Region " Parent "
    ''' <summary>
    ''' Gives the parent as a view; the root has no parent and gives Nothing.
    ''' </summary>
    Private ReadOnly Property IQDView_Parent() As IQDView Implements IQDView.Parent
        Get
            Return CType(MyBase.Parent, QDbViewNode)
        End Get
    End Property
    Public ReadOnly Property Previous() As IQDView Implements IQDView.Previous
        Get
            Return CType(MyBase.PrevNode, QDbViewNode)
        End Get
    End Property

#End Region

    Public Property ModelObject() As IQDDisplayable Implements IQDView.ModelObject
        Get
            Return mModelObject
        End Get
        Set(ByVal Value As IQDDisplayable)
            ChangeModelObject(Value, True)
        End Set
    End Property

    ''' <summary>
    ''' Moves the three subscriptions from the old model object to the new one. With
    ''' iInheritSettings the icon, text, key (as Name) and, for elements, the UID are copied before
    ''' subscribing; each copy may call UpdateNode. Assigning the same instance does nothing.
    ''' </summary>
    Public Sub ChangeModelObject(ByVal iModelObject As IQDDisplayable, ByVal iInheritSettings As Boolean) Implements IQDView.ChangeModelObject
        If mModelObject Is iModelObject Then Exit Sub
        If mModelObject IsNot Nothing Then
            RemoveHandler mModelObject.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            RemoveHandler mModelObject.ViewsGet, AddressOf ViewsGetHandler
            RemoveHandler mModelObject.IsDisposing, AddressOf IsDisposingHandler
        End If
        mModelObject = iModelObject
        If mModelObject IsNot Nothing Then
            If iInheritSettings Then
                Me.IconId = iModelObject.IconId
                Me.Text = iModelObject.Text
                Me.Name = iModelObject.Key
                If TypeOf iModelObject Is QDbElement Then
                    Me.UID = CType(iModelObject, QDbElement).Uid
                End If
            End If
            AddHandler mModelObject.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            AddHandler mModelObject.ViewsGet, AddressOf ViewsGetHandler
            AddHandler mModelObject.IsDisposing, AddressOf IsDisposingHandler
        End If
    End Sub


    ''' <summary>
    ''' Equal values return early, so the node style is only rewritten on a real change.
    ''' </summary>
    Public Overridable Property IconId() As Integer Implements IQDView.IconId
        Get
            Return mIconId
        End Get
        Set(ByVal Value As Integer)
            If Me.IconId = Value Then Exit Property
            mIconId = Value
            InitIconId(Value)
        End Set
    End Property

#Region " Message "
    ''' <summary>
    ''' The message text becomes the node's help text; clearing the message empties it.
    ''' </summary>
    Public Overridable Property Message() As QDbMessage Implements IQDView.Message
        Get
            Return pMessage
        End Get
        Set(ByVal Value As QDbMessage)
            pMessage = Value
            If pMessage Is Nothing Then
                Me.HelpText = ""
            Else
                Me.HelpText = pMessage.Text
            End If
        End Set
    End Property


#End Region


    Public Property DisplayContext() As QDbDisplayContext Implements IQDView.DisplayContext
        Get
            Return mDisplayContext
        End Get
        Set(ByVal Value As QDbDisplayContext)
            mDisplayContext = Value
        End Set
    End Property

    ''' <summary>
    ''' Any exception the base class throws while expanding or collapsing is caught and ignored, so
    ''' callers never see it.
    ''' </summary>
    Public Shadows Property Expanded() As Boolean Implements IQDView.Expanded
        Get
            Return MyBase.Expanded
        End Get
        Set(ByVal Value As Boolean)
            If Expanded <> Value Then
                Try
                    MyBase.Expanded = Value
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter gives True only when lazy loading is on and ExpandedOnce is False. Setting True
    ''' adds a "Loading..." placeholder child keyed as this key plus "_Loading".
    ''' </summary>
    Public Property Expander() As Boolean
        Get
            If mExpander = True Then
                Return Not ExpandedOnce
            End If
        End Get
        Set(ByVal Value As Boolean)
            mExpander = Value
            If Value = True Then
                ExpandedOnce = False
                Add(QDgGlobal.TextPool("224", "Loading..."), QDgConstants.IconId.Wait, False, False, False, DisplayContext, Me.ModelObject, True, Key & "_Loading")
            End If
        End Set
    End Property

    Public Property ExpandOnNextRefresh() As Boolean Implements IQDView.ExpandOnNextRefresh
        Get
            Return mExpandOnNextRefresh
        End Get
        Set(ByVal Value As Boolean)
            mExpandOnNextRefresh = Value
        End Set
    End Property

    Public Property FocusOnNextRefresh() As Boolean Implements IQDView.FocusOnNextRefresh
        Get
            Return mFocusOnNextRefresh
        End Get
        Set(ByVal Value As Boolean)
            mFocusOnNextRefresh = Value
        End Set
    End Property

    Public Property EditOnNextRefresh() As Boolean Implements IQDView.EditOnNextRefresh
        Get
            Return mEditOnNextRefresh
        End Get
        Set(ByVal Value As Boolean)
            mEditOnNextRefresh = Value
        End Set
    End Property

    Public Property [ReadOnly]() As Boolean Implements IQDView.ReadOnly
        Get
            Return mReadOnly
        End Get
        Set(ByVal Value As Boolean)
            mReadOnly = Value
        End Set
    End Property

    Public Property Bold() As Boolean Implements IQDView.Bold
        Get
            Return mBold
        End Get
        Set(ByVal Value As Boolean)
            mBold = Value
        End Set
    End Property

    Public Property IsHidden() As Boolean Implements IQDView.IsHidden
        Get
            Return pIsHidden
        End Get
        Set(ByVal Value As Boolean)
            If pIsHidden <> Value Then
                pIsHidden = Value
                UpdateNode()
            End If
        End Set
    End Property

    Public Property IsInactive() As Boolean Implements IQDView.IsInactive
        Get
            Return mIsInactive
        End Get
        Set(ByVal Value As Boolean)
            mIsInactive = Value
        End Set
    End Property

    Public ReadOnly Property IsDisposed() As Boolean Implements IQDView.IsDisposed
        Get
            Return mIsDisposed
        End Get

    End Property

    ''' <summary>
    ''' The control that redraws this node is the tree found at the root.
    ''' </summary>
    Public ReadOnly Property RedisplayControl() As IQDViewControl Implements IQDView.RedisplayControl
        Get
            Return Tree
        End Get
    End Property

    ''' <summary>
    ''' Requires ModelObject to be set. Without its own display context the node renders with the
    ''' tree's context, so a node with neither context nor tree cannot be redisplayed.
    ''' </summary>
    Public Sub Redisplay() Implements IQDView.Redisplay
        If mSuppressRefresh Then
            Return
        End If
        If DisplayContext Is Nothing Then
            ModelObject.ToDisplay(Me, Tree.DisplayContext())
        Else
            ModelObject.ToDisplay(Me, DisplayContext())
        End If

        Me.InitNodes()

        If Not Tree Is Nothing Then
            Tree.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Passes straight to the tree; calls must be paired with EndInit.
    ''' </summary>
    Public Sub BeginInit() Implements IQDView.BeginInit
        Dim lTree As QDuHeaderTree
        lTree = Tree
        If Not lTree Is Nothing Then
            lTree.BeginInit()
        End If

    End Sub

    Public Sub EndInit() Implements IQDView.EndInit
        Dim lTree As QDuHeaderTree
        lTree = Tree
        If Not lTree Is Nothing Then
            lTree.EndInit()
        End If
    End Sub

#Region " Add "
    ''' <summary>
    ''' Adding a node that is already a child does nothing. Event dispatch is held during the insert
    ''' and released afterwards; a negative position appends.
    ''' </summary>
    Public Sub Add(ByVal iView As IQDView, Optional ByVal iPosition As Integer = -1) Implements IQDView.Add
        Dim lViewNode As QDbViewNode = CType(iView, QDbViewNode)
        If Me.Nodes.Contains(lViewNode) Then
        Else
            QDdEventDispatcher.SuppressDispath()
            If iPosition < 0 Then
                Nodes.Add(lViewNode)
            Else
                Nodes.Insert(iPosition, lViewNode)
            End If

            QDdEventDispatcher.EnableDispatch()
        End If
    End Sub

    ''' <summary>
    ''' The node comes from the model object and may be a pooled instance that already has children,
    ''' so its children are cleared first. Assigning ModelObject copies the model's settings, and
    ''' then a non-empty iText or a non-negative iIconId overrides them.
    ''' </summary>
    Public Function Add(ByVal iText As String, ByVal iIconId As Integer, ByVal iBold As Boolean, ByVal iExpanded As Boolean, ByVal iExpander As Boolean, _
    ByVal iDisplayContext As QDbDisplayContext, ByVal iModelObject As IQDDisplayable, ByVal iSuppressRefresh As Boolean, Optional ByVal iAlternateInstanceId As String = "", Optional ByVal iPosition As Integer = -1) As IQDView Implements IQDView.Add
        Dim lViewNode As QDbViewNode = CType(iModelObject.ToDisplayViewGet(iDisplayContext, iAlternateInstanceId), QDbViewNode)
        lViewNode.mSuppressRefresh = iSuppressRefresh
        lViewNode.Nodes.Clear()
        ' A node added under itself would make the parent chain circular, which the Tree property
        ' walks.
        sapL.Debug.Assert(Not lViewNode.Key = Me.Key, QDgGlobal.DisplayClassAndMethod() & "- Parent cannot be child", "")

        If Me.Nodes.Contains(lViewNode) Then
        Else
            If iPosition < 0 Then
                Nodes.Add(lViewNode)
            Else
                Nodes.Insert(iPosition, lViewNode)
            End If
        End If

        lViewNode.ModelObject = iModelObject

        If iText <> "" Then lViewNode.Text = iText

        If iIconId >= 0 Then lViewNode.IconId = iIconId
        lViewNode.Bold = iBold
        ' Writing the field directly skips the Expander setter, so only the placeholder added just
        ' below is created.
        lViewNode.mExpander = iExpander
        If iExpander = True Then
            lViewNode.Add(QDgGlobal.TextPool("224", "Loading..."), QDgConstants.IconId.Wait, False, False, False, lViewNode.DisplayContext, iModelObject, True, "_Loading")
        End If
        If iExpanded = True Then
            lViewNode.Expanded = True
        End If
        Return lViewNode
    End Function
#End Region

#Region " Deps "
    ''' <summary>
    ''' Returns the live child collection, not a copy.
    ''' </summary>
    Public Function Deps() As IList Implements IQDView.Deps
        Return Nodes
    End Function

#End Region

    ''' <summary>
    ''' Shows the raw Text while editing, so the user does not edit the decorated display text.
    ''' </summary>
    Public Overridable Sub TextEditStart() Implements IQDView.TextEditStart
        BaseText = Text
    End Sub

    ''' <summary>
    ''' Copies the edited label back into Text, then rebuilds the decorated label, which may also be
    ''' needed when the text did not change.
    ''' </summary>
    Public Overridable Sub TextEditEnd() Implements IQDView.TextEditEnd
        If BaseText IsNot Nothing Then
            Text = BaseText
        End If
        UpdateNode()
    End Sub

    Public Sub InitNodes()
        If Not Tree Is Nothing Then
            Tree.InitNodes(Me)
        End If
    End Sub

    Public Sub DisposeWithChildren()
        DisposeWithChildren(Me)
    End Sub
    ''' <summary>
    ''' Works on a clone of the child list because Dispose clears Nodes. Children are disposed depth
    ''' first, before their parent.
    ''' </summary>
    Public Shared Sub DisposeWithChildren(ByVal iViewNode As QDbViewNode)
        Dim lViewNode As QDbViewNode
        Dim lTempList As ArrayList = CType(CType(iViewNode.Nodes, ArrayList).Clone, ArrayList)

        For Each lViewNode In lTempList
            DisposeWithChildren(lViewNode)
        Next
        iViewNode.Dispose()
    End Sub

    ' called by DisposeWithChildren, QDbModelBase.RemoveMember
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' mIsDisposing is set first so that clearing the children does not make NodesChangedHandler
    ''' add a new placeholder. Listeners are told before their handlers are removed. Setting
    ''' ModelObject to Nothing goes through ChangeModelObject and unsubscribes from the model.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        mIsDisposing = True

        If disposing Then
            OnIsDisposing(QDaDisposeEventArgs.Empty)

            QDbViewManager.RemoveViewHandler(Me)
            RemoveEventHandlers()
            ModelObject = Nothing

            If Not Me.TreeView Is Nothing Then
                ' Clears the tree's selection list so that it no longer refers to the node being
                ' disposed.
                CType(Me.TreeView.SelectedNodes, ArrayList).Clear()
            End If

            'da nodes zurget werden, weil mans in redispaly macht..
            CType(Nodes, ArrayList).Clear()
        End If
        mIsDisposed = True
    End Sub

    ''' <summary>
    ''' Always the pool key given at construction.
    ''' </summary>
    Public Overridable Shadows Property Key() As String Implements IQDCollectionEntry.Key
        Get
            Return mKey
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

#Region " Debug "
    Public ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            Dim lDispContext As String
            Dim lText As String

            If ModelObject Is Nothing Then
                lText = "No Sourceobject set"
            Else
                If TypeOf ModelObject Is QDbModelBase Then
                    lText = CType(ModelObject, QDbModelBase)._Debug
                Else
                    lText = ModelObject.GetType().Name
                End If
            End If

            If DisplayContext Is Nothing Then
                lDispContext = "No context"
            Else
                lDispContext = DisplayContext._Debug
            End If
            ' Output order is text, key, context in parentheses, then the model object's
            ' description, even though the format indices are not in that order.
            Return String.Format("DO: {0}[{1}]({3}) / {2}", Me.Text, Key, lText, lDispContext)
        End Get
    End Property

    Public Sub DebugOutput() Implements IQDView.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub

    ''' <summary>
    ''' Writes this node, then each child one indent level deeper, so the protocol shows the subtree
    ''' as a hierarchy.
    ''' </summary>
    Public Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDView.DebugProtocol
        Dim lView As QDbViewNode

        cProtocol.IsHierarchy = True
        cProtocol.WriteLine(_Debug)

        'Call tree node debugger for deps
        If Not Nodes Is Nothing Then
            For Each lView In Nodes
                cProtocol.Indent()
                lView.DebugProtocol(cProtocol)
                cProtocol.Unindent()
            Next
        End If
    End Sub
    Public Sub DebugTree() Implements IQDView.DebugTree
        sapL.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- not implemented yet", "")
    End Sub

    Public Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDView.DebugTreeNode
        sapL.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- not implemented yet", "")
    End Sub

    ''' <summary>
    ''' Keeps a lazily loaded node expandable: once its last child is removed, a new "Loading..."
    ''' placeholder is added so the expand glyph stays.
    ''' </summary>
    Private Sub NodesChangedHandler(sender As Object, e As CollectionChangeEventArgs) Handles mNodes.CollectionChanged
        If mIsDisposing Then
            Return
        End If
        If Expander AndAlso CType(Nodes, ArrayList).Count = 0 Then
            Add(QDgGlobal.TextPool("224", "Loading..."), QDgConstants.IconId.Wait, False, False, False, DisplayContext, Me.ModelObject, True, "_Loading")
        End If
    End Sub
#End Region
End Class
