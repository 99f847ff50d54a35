Imports dramevel.bi.et.common.appl

Partial Friend Class QDbViewCell
    Implements IQDView
    Private mMessage As QDbMessage
    Private mKey As String
    Private mRoot As QDbViewCell = Nothing
    Private mCells As QDcView = Nothing
    Private mGrid As QDiGrid
    Private mModelObject As IQDDisplayable
    Private mDisplayContext As QDbDisplayContext
    Private mExpandOnNextRefresh As Boolean
    Private mFocusOnNextRefresh As Boolean
    Private mEditOnNextRefresh As Boolean
    Private mSuppressRefresh As Boolean
    Private mText As String
    Private mName As String
    Private mIsHidden As Boolean
    Private mReadOnly As Boolean
    Private mIsDisposed As Boolean
    Private mBold As Boolean
    Private mImageIndex As Integer
    Private mGridCell As Syncfusion.Windows.Forms.Grid.GridStyleInfo
    Private mRow As Integer
    Private mColumn As Integer
    Private mIsInactive As Boolean = False

    ''' <summary>
    ''' Only the key is set here, and the manager starts listening for redisplay notices.
    ''' Nothing is populated, because that would fire a redisplay during construction.
    ''' </summary>
    Private Sub Init(ByVal iKey As String)
        mKey = iKey
        ' do not call repopulation because it fires redisplay
        mIsDisposed = False
        ' window management
        QDbViewManager.AddViewHandler(Me)
    End Sub

    Protected Sub New(ByVal iKey As String)
        MyBase.New()
        Init(iKey)
    End Sub

    ''' <summary>
    ''' Resolves the pool key first and reuses a pooled view under that key, so one area type
    ''' and instance id map to one view. A DebugView area always gets a fresh virtual key, so
    ''' debug views are never shared.
    ''' </summary>
    Public Shared Function Create(ByVal iDisplayContext As QDbDisplayContext, ByVal iInstanceId As String) As QDbViewCell
        Dim lKey As String
        If iDisplayContext.AreaType = QDeAreaType.DebugView Then
            lKey = QDgGlobal.NewVirtualKey()
        ElseIf iDisplayContext.ViewKeyExtension = "" Then
            lKey = QDbViewManager.ViewPoolKey(iDisplayContext.AreaType, iInstanceId)
        Else
            ' The extension goes in parentheses after the instance id. For instance id "Q1"
            ' and extension "E", the id passed on is "Q1(E)".
            lKey = QDbViewManager.ViewPoolKey(iDisplayContext.AreaType, iInstanceId & "(" & iDisplayContext.ViewKeyExtension & ")")
        End If

        Dim lView As IQDView = QDbViewManager.ViewPool().Item(lKey)
        ' Only a newly made view gets this display context; a pooled view keeps the context it
        ' was created with.
        If lView Is Nothing Then
            lView = New QDbViewCell(lKey)
            lView.DisplayContext = iDisplayContext

            ' register at the ViewPool
            QDbViewManager.ViewPool().Add(lView, False)
        End If

        ' QDbViewCellRoot.Create builds its keys the same way from the same pool, so a root
        ' stored under this key is returned here as a cell.
        Return CType(lView, QDbViewCell)
    End Function

    Protected Sub RemoveEventHandlers()
        ' ### CODE SNIPPET: [Remove event handlers] ###
        KeyChangedEvent = Nothing
        IsDisposingEvent = Nothing
        RedisplayNecessaryEvent = Nothing
        ' ### END CODE SNIPPET: [Remove event handlers] ###
    End Sub

    ' ### CODE SNIPPET: [KeyChanged event] ###
    Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged

    ' Do not forget to call this function in each entry-point 
    Protected Sub OnKeyChanged(ByVal iEventArgs As QDaKeyChangedEventArgs)
        RaiseEvent KeyChanged(Me, iEventArgs)
    End Sub
    ' ### END CODE SNIPPET: [KeyChanged event] ###

    ' ### CODE SNIPPET: [IsDisposing event] ###
    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing

    ' Do not forget to call this function in each entry-point 
    Protected Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)
        RaiseEvent IsDisposing(Me, iEventArgs)
    End Sub
    ' ### END CODE SNIPPET: [IsDisposing event] ###

    ' ### CODE SNIPPET: [Redisplay necessary event] ###
    Public Event RedisplayNecessary As IQDView.RedisplayNecessaryEventHandler Implements IQDView.RedisplayNecessary

    Public Sub OnRedisplayNecessary(ByVal iChangeDetail As QDaChangeDetailEventArgs)
        RaiseEvent RedisplayNecessary(Me, iChangeDetail)
    End Sub
    ' ### END CODE SNIPPET: [Redisplay necessary event] ###

    ' ### CODE SNIPPET: [Check if model object hold by view cell supports QDbCommonCellInterface ] ###
    ' If so, update mText and mName to be consistent.
    Public Sub UpdateCell()
        ' The cell is written only while its grid cell still lies inside the grid. A cell
        ' whose row index equals RowCount, such as row 5 in a 5-row grid, is skipped, as is
        ' any grid with one row or column or fewer.
        Dim lGrid As QDiGrid = Nothing

        If (mGrid Is Nothing) Then
            ' Implictly set the grid by looking in the tree
            If (Parent IsNot Nothing) Then
                lGrid = CType(Parent, QDbViewCellRoot).mGrid
            End If
        Else
            ' Accelerate because of extensive use of GridCell.Tag property,
            ' which calls GetGrid again and again.
            lGrid = mGrid
        End If

        If (Not lGrid Is Nothing) Then
            If lGrid.RowCount > 1 AndAlso lGrid.ColCount > 1 AndAlso Not mGridCell Is Nothing AndAlso Not mGridCell.CellIdentity Is Nothing AndAlso lGrid.RowCount > mGridCell.CellIdentity.RowIndex AndAlso lGrid.ColCount > mGridCell.CellIdentity.ColIndex Then
                UpdateCell(mGridCell)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tagging the grid cell with this view lets grid code find the view from the cell. The
    ''' text combines Name and Text only when a name and a grid exist; otherwise it is the plain
    ''' Text.
    ''' </summary>
    Public Sub UpdateCell(ByVal iGridCell As Syncfusion.Windows.Forms.Grid.GridStyleInfo)
        If (Not iGridCell Is Nothing) Then
            mGridCell = iGridCell
            iGridCell.Tag = Me

            Dim lText As String = Text
            If Name IsNot Nothing AndAlso Name.Length > 0 AndAlso Not Grid Is Nothing Then
                lText = QDgGlobal.GetDisplayText(Name, Text, Grid.TechnicalNamePresentation)
            End If
            iGridCell.Text = lText
            iGridCell.Font.Bold = mBold
            iGridCell.ImageIndex = mImageIndex

            ' added tooltip here for CMD-Cells 
            If Message Is Nothing Then
                iGridCell.CellTipText = lText
            Else
                iGridCell.CellTipText = Message.Text
            End If
        End If
    End Sub

    Public Sub SetGrid(ByVal iGrid As QDiGrid)
        mGrid = iGrid
    End Sub

    ''' <summary>
    ''' Children always read the root's grid, so a later SetGrid on the root reaches them even
    ''' though Add copied the grid at that time.
    ''' </summary>
    Public ReadOnly Property Grid() As QDiGrid
        Get
            If mRoot Is Nothing Then
                Return mGrid
            Else
                Return mRoot.Grid
            End If
        End Get
    End Property

    Public ReadOnly Property Cells() As QDcView
        Get
            Return mCells
        End Get
    End Property
    ' ### END CODE SNIPPET: [Check if model object hold by view cell supports QDbCommonCellInterface ] ###

    ' ### CODE SNIPPET: [Handle grid settings ] ###
    ' grid sets the row
    Public Property RowGrid() As Integer
        Get
            Return mRow + 1
        End Get
        Set(ByVal value As Integer)
            mRow = value - 1
        End Set
    End Property

    ' grid sets the column
    Public Property ColumnGrid() As Integer
        Get
            Return mColumn + 1
        End Get
        Set(ByVal value As Integer)
            mColumn = value - 1
        End Set
    End Property

    ' model sets the row
    Public Property RowModel() As Integer
        Get
            Return mRow
        End Get
        Set(ByVal value As Integer)
            mRow = value
        End Set
    End Property

    ' model sets the column
    Public Property ColumnModel() As Integer
        Get
            Return mColumn
        End Get
        Set(ByVal value As Integer)
            mColumn = value
        End Set
    End Property
    ' ### END CODE SNIPPET: [Handle grid settings ] ###

    ' ### CODE SNIPPET: [Suppress refresh from model object] ###
    Public Property SuppressRefresh() As Boolean
        Get
            Return mSuppressRefresh
        End Get
        Set(ByVal Value As Boolean)
            mSuppressRefresh = Value
        End Set
    End Property
    ' ### END CODE SNIPPET: [Suppress refresh from model object] ###

    ' ### CODE SNIPPET: [Redisplay necessary event function] ###
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iChangeDetails As QDaChangeDetailEventArgs)
        ' forward redisplay to listeners
        OnRedisplayNecessary(iChangeDetails)

        'Redisplay the root BEXTOP-15378
        If (TypeOf Parent Is QDbViewCellRoot) Then
            CType(Parent, QDbViewCellRoot).OnRedisplayNecessary(iChangeDetails)
        End If
    End Sub
    ' ### END CODE SNIPPET: [Redisplay necessary event function] ###

    ' ### CODE SNIPPET: [IsDisposing event function] ###
    Private Sub IsDisposingHandler(ByVal iSender As IQDCollectionEntry, ByVal iE As QDaDisposeEventArgs)
        If (iSender Is ModelObject) Then
            Dispose()
        End If
    End Sub

    'Added for BExC_164071
    Private Sub ViewsGetHandler(ByVal iSender As Object, ByVal cViewList As QDcView)
        cViewList.Add(Me, True)
    End Sub

    ' ### END CODE SNIPPET: [IsDisposing event function] ###

    ' ### CODE SNIPPET: [RegisterEvents 'optimizations] ###
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Registeres to the redisplay event of given displayable stuff and or
    ''' if iwithdisposing is set to true, it registeres to the IsDisposing event too.
    ''' </summary>
    Public Sub RegisterModelObjectEvents(ByVal iDisplayable As IQDDisplayable, Optional ByVal iWithDisposing As Boolean = True)
        ' Detaching first keeps repeated calls from subscribing twice. Removing a handler that
        ' was never added does nothing in VB.
        UnregisterModelObjectEvents(iDisplayable, iWithDisposing)
        If (Not iDisplayable Is Nothing) Then
            AddHandler iDisplayable.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            AddHandler iDisplayable.ViewsGet, AddressOf ViewsGetHandler  'Added for BExC_164071
            If (iWithDisposing) Then
                AddHandler iDisplayable.IsDisposing, AddressOf IsDisposingHandler
            End If
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Unregisteres from the redisplay event of given displayable stuff and or
    ''' if iwithdisposing is set to true, it unregisteres from the IsDisposing event too.
    ''' </summary>
    Public Sub UnregisterModelObjectEvents(ByVal iDisplayable As IQDDisplayable, Optional ByVal iWithDisposing As Boolean = True)
        If (Not iDisplayable Is Nothing) Then
            RemoveHandler iDisplayable.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
            RemoveHandler iDisplayable.ViewsGet, AddressOf ViewsGetHandler  'Added for BExC_164071
            If (iWithDisposing) Then
                RemoveHandler iDisplayable.IsDisposing, AddressOf IsDisposingHandler
            End If
        End If
    End Sub
    ' ### END CODE SNIPPET: [RegisterEvents 'optimizations] ###

    ' ### CODE SNIPPET: [Redisplay Eventhandling] ###
    Private Sub IQDView_RedisplayClearEvents(ByVal iDisplayable As dramevel.bi.et.QueryDesigner.IQDDisplayable) Implements dramevel.bi.et.QueryDesigner.IQDView.RedisplayClearEvents
        UnregisterModelObjectEvents(iDisplayable, False)
    End Sub

    Private Sub IQDView_RedisplayForwardEvents(ByVal iDisplayable As dramevel.bi.et.QueryDesigner.IQDDisplayable) Implements dramevel.bi.et.QueryDesigner.IQDView.RedisplayForwardEvents
        RegisterModelObjectEvents(iDisplayable, False)
    End Sub
    ' ### END CODE SNIPPET: [Redisplay Eventhandling] ###

    ' ### CODE SNIPPET: [Command handling] ###
    Public Function CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext) As Boolean Implements IQDView.CommandAllowed
        If (Not ModelObject Is Nothing) Then
            Dim lAllowed As QDeCommandAllowed
            ModelObject.CommandAllowed(iCommand, iCommandContext, lAllowed)
            Return (lAllowed = QDeCommandAllowed.Yes)
        End If
    End Function

    ''' <summary>
    ''' With no model object the function returns Nothing.
    ''' </summary>
    Public Overridable Function PopupMenu(ByVal iCommandContext As QDbCommandContext) As QDePopupMenu Implements IQDView.PopupMenu
        If (Not ModelObject Is Nothing) Then
            Dim lPopupMenu As QDePopupMenu
            ModelObject.ContextMenu(iCommandContext, lPopupMenu)
            Return lPopupMenu
        End If
    End Function
    ' ### END CODE SNIPPET: [Command handling] ###

    ' ### CODE SNIPPET: [Undo/Redo - handle PrepareRedoList] ###
    Public Sub PrepareUndo() Implements IQDView.PrepareUndo
        If (TypeOf ModelObject Is IQDChangeable) Then
            CType(ModelObject, IQDChangeable).PrepareUndo(Me)
        End If
    End Sub
    ' ### END CODE SNIPPET: [Undo/Redo - handle PrepareRedoList] ###

    ' ### CODE SNIPPET: [Handle model object branch] ###
    Public Overridable Property ModelObject() As IQDDisplayable Implements IQDView.ModelObject
        Get
            Return mModelObject
        End Get
        Set(ByVal iModelObject As IQDDisplayable)
            ChangeModelObject(iModelObject, True)
        End Set
    End Property

    ' do not use directly!!! 
    Public Sub ChangeModelObject(ByVal iModelObject As IQDDisplayable, ByVal iInheritSettings As Boolean) Implements IQDView.ChangeModelObject
        ' test for an assignment of the same object 
        If (Not (mModelObject Is iModelObject)) Then
            UnregisterModelObjectEvents(mModelObject, True)

            mModelObject = iModelObject
            If Not (mModelObject Is Nothing) Then
                ' Text and Name setters refresh the grid cell, but IconId does not, so the new
                ' icon appears on the next UpdateCell.
                If iInheritSettings Then
                    IconId = iModelObject.IconId
                    Text = iModelObject.Text
                    Name = iModelObject.Key
                End If

                RegisterModelObjectEvents(ModelObject, True)
            End If
        End If
    End Sub
    ' ### END CODE SNIPPET: [Handle model object branch] ###

    ' ### CODE SNIPPET: [Accessor Text] ###
    Public Overridable Property Text() As String Implements IQDView.Text
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            ' In VB, Nothing equals "" when comparing strings, so the second test is needed:
            ' with mText Nothing and Value "", the first test alone would skip the assignment,
            ' while this stores "" and refreshes the cell.
            If (Not (mText = Value)) OrElse (mText Is Nothing AndAlso Value = "") Then
                mText = Value
                UpdateCell()
            End If
        End Set
    End Property
    ' ### END CODE SNIPPET: [Accessor Text] ###

    ' ### CODE SNIPPET: [Accessor Name] ###
    Public Overridable Property Name() As String Implements IQDView.Name
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            ' Nothing and "" compare equal here, so switching between them neither stores the
            ' new value nor refreshes the cell.
            If (Not (mName = Value)) Then
                mName = Value
                UpdateCell()
            End If
        End Set
    End Property
    ' ### END CODE SNIPPET: [Accessor Name] ###

    ' ### CODE SNIPPET: [Accessor - metadata] ###
    Public Property IconId() As Integer Implements IQDView.IconId
        Get
            Return mImageIndex
        End Get
        Set(ByVal Value As Integer)
            mImageIndex = Value
        End Set
    End Property

    Private ReadOnly Property Parent() As IQDView Implements IQDView.Parent
        Get
            Return mRoot
        End Get
    End Property

    Private ReadOnly Property Previous() As IQDView Implements IQDView.Previous
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Cells do not expand: the getter always returns False and the setter ignores the value.
    ''' </summary>
    Public Property Expanded() As Boolean Implements IQDView.Expanded
        Get
            Return Nothing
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

    Public Property Message() As QDbMessage Implements IQDView.Message
        Get
            Return mMessage
        End Get
        Set(ByVal Value As QDbMessage)
            mMessage = Value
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

    Public Property [ReadOnly]() As Boolean Implements IQDView.[ReadOnly]
        Get
            Return mReadOnly
        End Get
        Set(ByVal Value As Boolean)
            mReadOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns False and the setter ignores the value.
    ''' </summary>
    Public Property IsInClipboard() As Boolean Implements IQDView.IsInClipboard
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public ReadOnly Property IsDisposed() As Boolean Implements IQDView.IsDisposed
        Get
            Return mIsDisposed
        End Get
    End Property

    Public ReadOnly Property RedisplayControl() As IQDViewControl Implements IQDView.RedisplayControl
        Get
            Return Grid
        End Get
    End Property
    ' ### END CODE SNIPPET: [Accessor - metadata] ###

    ' ### CODE SNIPPET: [Redisplay view] ###
    ' view refresh: overloaded function for rapid rendering
    Public Sub Redisplay() Implements IQDView.Redisplay
        If Not mSuppressRefresh Then
            ' Clean grid cells, if ModelObject is QDbAreaCell werden die Values beim Aktualisieren nicht immer überschrieben    
            If TypeOf ModelObject Is QDbAreaCell Then
                Grid.ClearCells(Grid.GridCellsRange, True)
            End If

            ModelObject.ToDisplay(Me, Grid.DisplayContext)
            ' refresh menu and status bar
            If TypeOf ModelObject Is QDbAreaCell Then
                Grid.RefreshGrid()
                'Changes for NR10061720 
            End If

            Grid.Invalidate()
        End If
    End Sub
    ' ### END CODE SNIPPET: [Redisplay view] ###

    ' ### CODE SNIPPET: [BeginEndInit] ###
    Public Overridable Sub BeginInit() Implements IQDView.BeginInit
        ' Empty
    End Sub

    Public Overridable Sub EndInit() Implements IQDView.EndInit
        ' Empty
    End Sub
    ' ### END CODE SNIPPET: [BeginEndInit] ###

    ' ### CODE SNIPPET: [Add view] ###
    ' link view cell to the tree
    Public Sub Add(ByVal iView As IQDView, Optional ByVal iPosition As Integer = -1) Implements IQDView.Add
        Dim lView As QDbViewCell = CType(iView, QDbViewCell)

        If (mRoot Is Nothing) Then
            ' hmm, this is me
            ' lazy allocation.
            If mCells Is Nothing Then
                mCells = New QDcView(QDgGlobal.DisplayClassAndMethod)
            End If

            lView.mRoot = Me
            ' The grid is copied when the view is added, which later lets UpdateCell skip the
            ' walk to the root.
            lView.mGrid = Grid

            If Not (mCells.Contains(lView)) Then
                mCells.Add(lView, False)
            End If
        Else
            mRoot.Add(iView, -1)
        End If
    End Sub

    ''' <summary>
    ''' The order matters: setting ModelObject copies icon, text and key from the model.
    ''' Explicit values set after it win, but only a non-empty text and an icon id of zero or
    ''' more.
    ''' </summary>
    Public Function Add(ByVal iText As String, ByVal iIconId As Integer, ByVal iBold As Boolean, ByVal iExpanded As Boolean, ByVal iExpander As Boolean, ByVal iDisplayContext As QDbDisplayContext, ByVal iModelObject As IQDDisplayable, ByVal iSuppressRefresh As Boolean, Optional ByVal iAlternateInstanceId As String = "", Optional ByVal iPosition As Integer = -1) As IQDView Implements IQDView.Add
        Dim lView As QDbViewCell = iModelObject.ToDisplayViewGet(iDisplayContext, iAlternateInstanceId)
        Add(CType(lView, IQDView))
        lView.ModelObject = iModelObject


        ' set the navigation variables
        If iText <> "" Then lView.Text = iText
        If iIconId >= 0 Then lView.IconId = iIconId
        lView.Bold = iBold
        Return lView
    End Function
    ' ### END CODE SNIPPET: [Add view] ###

    ' Added for 169996
    Public Function Deps() As System.Collections.IList Implements IQDView.Deps
        If mDeps Is Nothing Then
            mDeps = New System.Collections.ArrayList
        End If
        mDeps.Clear()
        Return mDeps
    End Function
    Private mDeps As ArrayList
    ' ### CODE SNIPPET: [Edit control functions for RowEdit] ###
    Public Overridable Sub TextEditStart() Implements IQDView.TextEditStart
        If (Not mGridCell Is Nothing) Then
            ' Display high quality text for editing 
            mGridCell.Text = Text
        End If
    End Sub

    Public Overridable Sub TextEditEnd() Implements IQDView.TextEditEnd
        If (Not mGridCell Is Nothing) Then
            ' The Text setter refreshes only when the text changed, so the explicit UpdateCell
            ' restores the combined display text after an edit that changed nothing.
            Text = mGridCell.Text
            UpdateCell()
        End If
    End Sub
    ' ### END CODE SNIPPET: [Edit control functions for RowEdit] ###

    ' ### CODE SNIPPET: [IDisposable] ###
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
    End Sub

    ''' <summary>
    ''' The order matters: listeners hear IsDisposing while the model link still exists. The
    ''' manager then stops queuing this view, clearing the model detaches its events, and the
    ''' view's own events are cleared last. The disposed flag is set even when disposing is
    ''' False.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The view is not needed any longer
            RaiseEvent IsDisposing(Me, QDaDisposeEventArgs.Empty)

            ' window management
            QDbViewManager.RemoveViewHandler(Me)

            ' remove link to the model level
            ModelObject = Nothing

            RemoveEventHandlers()
        End If

        ' note that we have disposed already
        mIsDisposed = True
    End Sub
    ' ### END CODE SNIPPET: [IDisposable] ###

    ' ### CODE SNIPPET: [Debugging] ###
    Public Property Key() As String Implements IQDCollectionEntry.Key
        Get
            Return mKey
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            Dim lText As String
            Dim lContext As String

            If ModelObject Is Nothing Then
                lText = "No Sourceobject set"
            ElseIf TypeOf ModelObject Is QDbModelBase Then
                lText = CType(ModelObject, QDbModelBase)._Debug
            Else
                lText = ModelObject.GetType.Name
            End If

            If (DisplayContext Is Nothing) Then
                lContext = "No context"
            Else
                lContext = DisplayContext._Debug
            End If
            ' The placeholders are not in argument order. Text "A", key "K", model text "M",
            ' context "C" at row 1, column 2 give "DO: A[K](C;(1,2)) / M".
            Return String.Format("DO: {0}[{1}]({3};({4},{5})) / {2}", Text, Key, lText, lContext, RowModel, ColumnModel)
        End Get
    End Property

    Public Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        'changes for BExC_182358     
        QDgDebug.DebugOutput(Me)
    End Sub

    ''' <summary>
    ''' Recurses into child cells; only a root has any, so output is at most two levels deep.
    ''' </summary>
    Public Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        cProtocol.IsHierarchy = True
        cProtocol.WriteLine(_Debug)
        If Not (Cells Is Nothing) Then
            Dim lEntry As QDbViewCell
            For Each lEntry In Cells
                cProtocol.Indent()
                lEntry.DebugProtocol(cProtocol)
                cProtocol.Unindent()
            Next
        End If
    End Sub

    ' 132767 compile fix
#If TRACE Then
    Public Sub DebugTree() Implements IQDDebugSupport.DebugTree
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- not implemented yet", "")
    End Sub

    Public Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- not implemented yet", "")
    End Sub
#End If
    ' ### END CODE SNIPPET: [Debugging] ###

End Class

' ### CODE SNIPPET: [Root-ViewCell class] ###
Friend Class QDbViewCellRoot
    Inherits QDbViewCell

    ''' <summary>
    ''' Shared root that is not added to the view pool, but the constructor still registers it
    ''' with the manager.
    ''' </summary>
    Public Shared Empty As New QDbViewCellRoot("QDbViewCell-EmptyRoot")

    Private Sub New(ByVal iKey As String)
        MyBase.New(iKey)
    End Sub

    ''' <summary>
    ''' Uses the same key scheme and pool as QDbViewCell.Create. If a plain cell is already
    ''' pooled under the key, the final cast throws InvalidCastException.
    ''' </summary>
    Public Shared Shadows Function Create(ByVal iDisplayContext As QDbDisplayContext, ByVal iInstanceId As String) As QDbViewCellRoot
        Dim Key As String
        If iDisplayContext.AreaType = QDeAreaType.DebugView Then
            Key = QDgGlobal.NewVirtualKey()
        ElseIf iDisplayContext.ViewKeyExtension = "" Then
            Key = QDbViewManager.ViewPoolKey(iDisplayContext.AreaType, iInstanceId)
        Else
            Key = QDbViewManager.ViewPoolKey(iDisplayContext.AreaType, iInstanceId & "(" & iDisplayContext.ViewKeyExtension & ")")
        End If

        Dim vc As IQDView = QDbViewManager.ViewPool()(Key)
        If vc Is Nothing Then
            vc = New QDbViewCellRoot(Key)
            vc.DisplayContext = iDisplayContext
            QDbViewManager.ViewPool.Add(vc, False)
        End If
        Return CType(vc, QDbViewCellRoot)
    End Function

    ' ### CODE SNIPPET: [Property - mRowSource] ###
    Private mRowSource As IQDStructureMember

    Public Property RowSource() As IQDStructureMember
        Get
            Return mRowSource
        End Get
        Set(ByVal Value As IQDStructureMember)
            mRowSource = Value
        End Set
    End Property
    ' ### END CODE SNIPPET: [Property - mRowSource] ###

    ' ### CODE SNIPPET: [Property - mColumnSource] ###
    Private mColumnSource As IQDStructureMember

    Public Property ColumnSource() As IQDStructureMember
        Get
            Return mColumnSource
        End Get
        Set(ByVal Value As IQDStructureMember)
            mColumnSource = Value
        End Set
    End Property
    ' ### END CODE SNIPPET: [Property - mColumnSource] ###

End Class
' ### END CODE SNIPPET: [Root-ViewCell class] ###
