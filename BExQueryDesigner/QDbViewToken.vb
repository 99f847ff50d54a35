' Views of formula tokens for a formula editor, arranged as one root view with a flat, ordered
' list of child token views. Child views forward TokenViews, EditControl, Add and Redisplay to the
' root, so every view shares one list and one editor, and a redisplay of any token ends in a
' single refresh of that editor. Views are pooled by area type and instance id through Create.
' Each view follows events of its model object: RedisplayNecessary is raised again with the view
' as sender, ViewsGet adds the view to a gathered list, and the model's IsDisposing disposes the
' view. BeginInit and EndInit keep a nesting count, so the root refreshes the editor only when the
' outermost EndInit brings that count back to zero.
Imports dramevel.bi.et.common.appl

''' <summary>
''' View of a formula token in the formula editor (QDiEditControl). The view of the token
''' collection is the root: its children are the token views in the order of the tokens, and the
''' editor draws the formula line from them.
''' </summary>
Friend Class QDbViewToken
    Implements IQDView

    ''' <summary>
    ''' Pool key built by QDbViewManager.ViewPoolKey and set once in the constructor; the Key setter
    ''' ignores writes, so the key stays fixed for the view's lifetime.
    ''' </summary>
    Private mKey As String
    ''' <summary>
    ''' Nothing on the root itself; the root's Add sets it on each child, and from then on the child
    ''' reads TokenViews and EditControl from the root.
    ''' </summary>
    Private mRoot As QDbViewToken = Nothing
    ''' <summary>
    ''' Created lazily and only on the root, because a child's TokenViews getter forwards to the
    ''' root before it reaches this field.
    ''' </summary>
    Private mTokenViews As QDcView = Nothing
    Private mEditControl As QDiEditControl
    Private mToken As QDbFormulaToken
    Private mModelObject As IQDDisplayable
    Private mDisplayContext As QDbDisplayContext
    Private mMessage As QDbMessage
    Private mText As String = ""
    Private mName As String = ""
    Private mIconId As Integer = QDgConstants.IconId.Nil
    Private mExpandOnNextRefresh As Boolean
    Private mFocusOnNextRefresh As Boolean
    Private mEditOnNextRefresh As Boolean
    Private mBold As Boolean
    Private mIsHidden As Boolean
    Private mIsInactive As Boolean
    Private mIsInClipboard As Boolean
    Private mReadOnly As Boolean
    Private mIsDisposed As Boolean
    ''' <summary>
    ''' Nesting depth of BeginInit calls; EndInit refreshes the editor only when it returns to zero.
    ''' </summary>
    Private mInitCount As Integer

    Protected Sub New(ByVal iKey As String)
        MyBase.New()
        mKey = iKey
        ' Registers with the view manager; Dispose removes the registration again.
        QDbViewManager.AddViewHandler(Me)
    End Sub

    ''' <summary>
    ''' A token view is pooled like the other views, one view per area and instance id.
    ''' </summary>
    Public Shared Function Create(ByVal iDisplayContext As QDbDisplayContext, ByVal iInstanceId As String) As QDbViewToken
        ' Views with the same area type and instance id share one key, so a second call returns
        ' the pooled view.
        Dim lKey As String = QDbViewManager.ViewPoolKey(iDisplayContext.AreaType, iInstanceId)
        Dim lView As IQDView = QDbViewManager.ViewPool().Item(lKey)
        ' The display context is set only when the view is new; a pooled view keeps the context it
        ' was created with.
        If lView Is Nothing Then
            lView = New QDbViewToken(lKey)
            lView.DisplayContext = iDisplayContext
            QDbViewManager.ViewPool().Add(lView, False)
        End If
        ' CType throws InvalidCastException if the pool holds a view of another type under this
        ' key.
        Return CType(lView, QDbViewToken)
    End Function

#Region "Events"
    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged
    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing
    Public Event RedisplayNecessary As IQDView.RedisplayNecessaryEventHandler Implements IQDView.RedisplayNecessary

    ''' <summary>
    ''' Sender becomes this view instead of the model object, so listeners receive the view they
    ''' display.
    ''' </summary>
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iChangeDetails As QDaChangeDetailEventArgs)
        RaiseEvent RedisplayNecessary(Me, iChangeDetails)
    End Sub

    ''' <summary>
    ''' Only disposal of the current model object disposes this view; IsDisposing events from any
    ''' other sender are ignored.
    ''' </summary>
    Private Sub IsDisposingHandler(ByVal iSender As IQDCollectionEntry, ByVal iE As QDaDisposeEventArgs)
        If iSender Is ModelObject Then Dispose()
    End Sub

    ''' <summary>
    ''' Answers the model's ViewsGet event by adding this view to the list being gathered.
    ''' </summary>
    Private Sub ViewsGetHandler(ByVal iSender As Object, ByVal cViewList As QDcView)
        cViewList.Add(Me, True)
    End Sub

    Private Sub RegisterModelObjectEvents(ByVal iDisplayable As IQDDisplayable, ByVal iWithDisposing As Boolean)
        ' Removing first keeps handlers from being attached twice; in VB a handler added twice
        ' runs twice, and removing one that is not attached does nothing.
        UnregisterModelObjectEvents(iDisplayable, iWithDisposing)
        If iDisplayable IsNot Nothing Then
            AddHandler iDisplayable.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            AddHandler iDisplayable.ViewsGet, AddressOf ViewsGetHandler
            If iWithDisposing Then AddHandler iDisplayable.IsDisposing, AddressOf IsDisposingHandler
        End If
    End Sub

    Private Sub UnregisterModelObjectEvents(ByVal iDisplayable As IQDDisplayable, ByVal iWithDisposing As Boolean)
        If iDisplayable IsNot Nothing Then
            RemoveHandler iDisplayable.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            RemoveHandler iDisplayable.ViewsGet, AddressOf ViewsGetHandler
            If iWithDisposing Then RemoveHandler iDisplayable.IsDisposing, AddressOf IsDisposingHandler
        End If
    End Sub

    ''' <summary>
    ''' Passes False, so the IsDisposing handler stays attached while redisplay detaches only
    ''' RedisplayNecessary and ViewsGet.
    ''' </summary>
    Private Sub RedisplayClearEvents(ByVal iDisplayable As IQDDisplayable) Implements IQDView.RedisplayClearEvents
        UnregisterModelObjectEvents(iDisplayable, False)
    End Sub

    Private Sub RedisplayForwardEvents(ByVal iDisplayable As IQDDisplayable) Implements IQDView.RedisplayForwardEvents
        ' Attaches RedisplayNecessary and ViewsGet again after redisplay; IsDisposing is left as
        ' it was.
        RegisterModelObjectEvents(iDisplayable, False)
    End Sub
#End Region

#Region "Token and editor"
    ''' <summary>The token shown; set by the token when it is displayed.</summary>
    Public Property Token() As QDbFormulaToken
        Get
            Return mToken
        End Get
        Set(ByVal Value As QDbFormulaToken)
            mToken = Value
        End Set
    End Property

    ''' <summary>The token views below the root, in the order of the tokens.</summary>
    Public ReadOnly Property TokenViews() As QDcView
        Get
            ' A child returns the root's list, so every view in the tree reads and edits the same
            ' collection.
            If mRoot IsNot Nothing Then Return mRoot.TokenViews
            If mTokenViews Is Nothing Then mTokenViews = New QDcView(QDgGlobal.DisplayClassAndMethod)
            Return mTokenViews
        End Get
    End Property

    Public Property EditControl() As QDiEditControl
        Get
            ' A child forwards to the root, so a value set on a child is stored but not returned
            ' while the child has a root.
            If mRoot IsNot Nothing Then Return mRoot.EditControl
            Return mEditControl
        End Get
        Set(ByVal Value As QDiEditControl)
            mEditControl = Value
        End Set
    End Property
#End Region

#Region "IQDView"
    Public Property ModelObject() As IQDDisplayable Implements IQDView.ModelObject
        Get
            Return mModelObject
        End Get
        Set(ByVal Value As IQDDisplayable)
            ChangeModelObject(Value, True)
        End Set
    End Property

    Public Sub ChangeModelObject(ByVal iModelObject As IQDDisplayable, ByVal iInheritSettings As Boolean) Implements IQDView.ChangeModelObject
        ' Setting the same model object again does nothing: handlers are not re-registered and
        ' Text and Name are not overwritten.
        If mModelObject IsNot iModelObject Then
            ' Handlers, including IsDisposing, are removed from the old model before the swap, so
            ' it can no longer dispose or redisplay this view.
            UnregisterModelObjectEvents(mModelObject, True)
            mModelObject = iModelObject
            If mModelObject IsNot Nothing Then
                ' Text and Name are copied only for a non-null model with iInheritSettings;
                ' setting Nothing keeps the old Text and Name.
                If iInheritSettings Then
                    Text = iModelObject.Text
                    Name = iModelObject.Key
                End If
                RegisterModelObjectEvents(mModelObject, True)
            End If
        End If
    End Sub

    Public Property Text() As String Implements IQDView.Text
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    Public Property Name() As String Implements IQDView.Name
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property Message() As QDbMessage Implements IQDView.Message
        Get
            Return mMessage
        End Get
        Set(ByVal Value As QDbMessage)
            mMessage = Value
        End Set
    End Property

    Public Property IconId() As Integer Implements IQDView.IconId
        Get
            Return mIconId
        End Get
        Set(ByVal Value As Integer)
            mIconId = Value
        End Set
    End Property

    Public Property DisplayContext() As QDbDisplayContext Implements IQDView.DisplayContext
        Get
            Return mDisplayContext
        End Get
        Set(ByVal Value As QDbDisplayContext)
            mDisplayContext = Value
        End Set
    End Property

    ''' <summary>
    ''' A token view is always reported as expanded, and writes are ignored.
    ''' </summary>
    Public Property Expanded() As Boolean Implements IQDView.Expanded
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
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
            Return mIsHidden
        End Get
        Set(ByVal Value As Boolean)
            mIsHidden = Value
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

    ''' <summary>Set while the token is cut to the clipboard; the editor shows it so.</summary>
    Public Property IsInClipboard() As Boolean Implements IQDView.IsInClipboard
        Get
            Return mIsInClipboard
        End Get
        Set(ByVal Value As Boolean)
            mIsInClipboard = Value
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

    Public ReadOnly Property IsDisposed() As Boolean Implements IQDView.IsDisposed
        Get
            Return mIsDisposed
        End Get
    End Property

    ''' <summary>
    ''' The root for a child and Nothing for the root, so the tree has exactly two levels.
    ''' </summary>
    Private ReadOnly Property Parent() As IQDView Implements IQDView.Parent
        Get
            Return mRoot
        End Get
    End Property

    ''' <summary>The token view before this one in the formula.</summary>
    Private ReadOnly Property Previous() As IQDView Implements IQDView.Previous
        Get
            ' The root has no previous view; for tokens A, B, C the view C sits at index 2 and
            ' gets B, A at index 0 gets Nothing, and a view missing from the list gets index -1
            ' and also Nothing.
            If mRoot Is Nothing Then Return Nothing
            Dim lIndex As Integer = mRoot.TokenViews.IndexOf(Me)
            If lIndex > 0 Then Return mRoot.TokenViews(lIndex - 1)
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property RedisplayControl() As IQDViewControl Implements IQDView.RedisplayControl
        Get
            Return EditControl
        End Get
    End Property

    ''' <summary>The model object is displayed again and the editor draws the formula line anew.</summary>
    Public Sub Redisplay() Implements IQDView.Redisplay
        ' The model first writes its current state into this view through ToDisplay, then the
        ' editor is refreshed.
        If mModelObject IsNot Nothing Then
            mModelObject.ToDisplay(Me, mDisplayContext)
        End If
        ' A child hands on to the root, which displays its own model again and refreshes the
        ' editor once; with no edit control nothing is refreshed.
        If mRoot IsNot Nothing Then
            mRoot.Redisplay()
        ElseIf EditControl IsNot Nothing Then
            EditControl.RefreshControl()
        End If
    End Sub

    Public Sub BeginInit() Implements IQDView.BeginInit
        ' Calls nest: Begin, Begin, End, End moves the count 1, 2, 1, 0, and the refresh happens
        ' only at the final End.
        mInitCount += 1
    End Sub

    Public Sub EndInit() Implements IQDView.EndInit
        mInitCount -= 1
        ' Only the root refreshes, and only when it has an edit control; children just count.
        If mInitCount = 0 AndAlso mRoot Is Nothing AndAlso EditControl IsNot Nothing Then
            EditControl.RefreshControl()
        End If
    End Sub

    Public Sub TextEditStart() Implements IQDView.TextEditStart
    End Sub

    Public Sub TextEditEnd() Implements IQDView.TextEditEnd
    End Sub

    ''' <summary>A token view is added behind the token views of the root (or at the position).</summary>
    Public Sub Add(ByVal iView As IQDView, Optional ByVal iPosition As Integer = -1) Implements IQDView.Add
        ' Adding through a child is routed to the root, which keeps the list flat.
        If mRoot IsNot Nothing Then
            mRoot.Add(iView, iPosition)
            Return
        End If
        ' CType throws if the view is not a QDbViewToken.
        Dim lView As QDbViewToken = CType(iView, QDbViewToken)
        ' The root is set even when the view is already in the list, so a moved view still points
        ' to this root.
        lView.mRoot = Me
        ' A view already in the list keeps its place. With 3 views, position -1 or 5 appends at
        ' the end, and position 1 inserts before the second view.
        If Not TokenViews.Contains(lView) Then
            If iPosition < 0 OrElse iPosition >= TokenViews.Count Then
                TokenViews.Add(lView, False)
            Else
                TokenViews.Insert(iPosition, lView)
            End If
        End If
    End Sub

    Public Function Add(ByVal iText As String, ByVal iIconId As Integer, ByVal iBold As Boolean, ByVal iExpanded As Boolean, _
                        ByVal iExpander As Boolean, ByVal iDisplayContext As QDbDisplayContext, _
                        ByVal iModelObject As IQDDisplayable, ByVal iSuppressRefresh As Boolean, _
                        Optional ByVal iAlternateInstanceId As String = "", Optional ByVal iPosition As Integer = -1) As IQDView Implements IQDView.Add
        ' The model object supplies the view for this display context and the alternate instance
        ' id.
        Dim lView As IQDView = iModelObject.ToDisplayViewGet(iDisplayContext, iAlternateInstanceId)
        lView.ModelObject = iModelObject
        ' An empty text keeps the Text that the ModelObject setter copied from the model.
        If iText <> "" Then lView.Text = iText
        ' A negative icon id keeps the view's current icon.
        If iIconId >= 0 Then lView.IconId = iIconId
        lView.Bold = iBold
        Add(lView, iPosition)
        Return lView
    End Function

    ''' <summary>The token views of the root: cleared when the tokens are displayed anew.</summary>
    Public Function Deps() As IList Implements IQDView.Deps
        ' Returns the root's list object itself, so changes made by the caller, such as clearing
        ' it, change the root's token views directly.
        Return TokenViews
    End Function

    Public Function CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext) As Boolean Implements IQDView.CommandAllowed
        ' Without a model object no command is allowed, and only QDeCommandAllowed.Yes from the
        ' model counts as allowed.
        If mModelObject Is Nothing Then Return False
        Dim lAllowed As QDeCommandAllowed
        mModelObject.CommandAllowed(iCommand, iCommandContext, lAllowed)
        Return lAllowed = QDeCommandAllowed.Yes
    End Function

    Public Function PopupMenu(ByVal iCommandContext As QDbCommandContext) As QDePopupMenu Implements IQDView.PopupMenu
        Dim lPopupMenu As QDePopupMenu
        ' Without a model object the menu keeps the default value of QDePopupMenu.
        If mModelObject IsNot Nothing Then mModelObject.ContextMenu(iCommandContext, lPopupMenu)
        Return lPopupMenu
    End Function

    Public Sub PrepareUndo() Implements IQDView.PrepareUndo
        ' Only models that implement IQDChangeable prepare undo; for others the call does nothing.
        If TypeOf mModelObject Is IQDChangeable Then CType(mModelObject, IQDChangeable).PrepareUndo(Me)
    End Sub
#End Region

#Region "IQDCollectionEntry, IDisposable, debugging"
    Public Property Key() As String Implements IQDCollectionEntry.Key
        Get
            Return mKey
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Sub Dispose() Implements System.IDisposable.Dispose
        ' IsDisposing is raised first, while the view is still registered and still bound to its
        ' model, so listeners can act on it.
        RaiseEvent IsDisposing(Me, QDaDisposeEventArgs.Empty)
        QDbViewManager.RemoveViewHandler(Me)
        ' Setting Nothing goes through ChangeModelObject and removes every handler on the model,
        ' IsDisposing included.
        ModelObject = Nothing
        ' These are the hidden backing fields of the events; setting them to Nothing drops every
        ' subscriber, so this view no longer holds references to them.
        KeyChangedEvent = Nothing
        IsDisposingEvent = Nothing
        RedisplayNecessaryEvent = Nothing
        mIsDisposed = True
    End Sub

    Public ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            ' For Text "+" and Key "k1" this gives "TOKEN: +[k1]".
            Return String.Format("TOKEN: {0}[{1}]", Text, Key)
        End Get
    End Property

    Public Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub

    Public Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        cProtocol.WriteLine(_Debug)
        ' Reads the field directly, so only the root lists its children, indented one level; a
        ' child writes only its own line.
        If mTokenViews IsNot Nothing Then
            cProtocol.Indent()
            For Each lView As QDbViewToken In mTokenViews
                lView.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If
    End Sub

#If TRACE Then
    Public Sub DebugTree() Implements IQDDebugSupport.DebugTree
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- not implemented yet", "")
    End Sub

    Public Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- not implemented yet", "")
    End Sub
#End If
#End Region

End Class
