' Expands tree nodes in the query designer and loads the children of nodes whose model object
' implements IQDLoadOnDemand. QDbCommandExpand marks each selected node and its model object as
' expanded, refreshes the tree and collects the load-on-demand nodes. It loads them either on the
' calling thread or on one worker thread, as IsAsync decides. Both paths end in OutputData, which
' gets OutputInvoke run on the tree's UI thread to update command states and run postprocessing.
' QDbCommandExpandAll works only on the primary view: a loading thread runs first, then an output
' thread joins it and moves the children of mViewNode under the expanded node. Undo in both
' classes runs a QDbCommandCollapse built from the command.
Imports dramevel.bi.et.common.appl

Class QDbCommandExpand
    Inherits QDbCommandBase

#Region " Members "

    ' whether to execute async may depend on the data provider,
    ' allows to supress async mode under certain conditions
    Private mExecuteSyncOnly As Boolean = False
    Private mViewNode As QDbViewNode
    ''' <summary>
    ''' Worker created by ExecuteAsync to run GetValuesOf over the collected nodes; each
    ''' asynchronous execution that has nodes to load replaces it with a new thread.
    ''' </summary>
    Private mGetDataThread As Threading.Thread
    Private mOutputDataThread As Threading.Thread
    ''' <summary>
    ''' Tree of the primary view, captured in ExecuteAsync before the worker starts; OutputData
    ''' falls back to it when the node's own TreeView is Nothing by the time the worker ends.
    ''' </summary>
    Private mTree As QDuHeaderTree
#End Region

#Region " Init "
    Protected Overrides Sub Init()
        Init("Expand", QDgConstants.IconId.Expand, "015", "Expand")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

        ' The base IsAsync is combined with the load-on-demand check in the IsAsync override
        ' below, so this flag alone does not make execution asynchronous.
        pIsAsync = True
        pIsUndoable = False
        pIsChanging = False
        pMultiselectType = QDeMultiselect.Multiselect
    End Sub
#End Region

#Region " Constructor "

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.new(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

#End Region

#Region " Execution "

    Protected Overrides Function ExecuteCommand() As Boolean

        Dim Lok As Boolean

        ' IsAsync is the overridden property: a primary model without IQDLoadOnDemand, or one
        ' whose IsAllowed is False, takes the synchronous path even though pIsAsync is True.
        If Me.IsAsync() Then
            Lok = ExecuteAsync()
        Else
            Lok = ExecuteSync()
        End If

        Return Lok
    End Function
#End Region

#Region " Async Execution "

    ''' <summary>
    ''' Runs the whole expansion on the calling thread. Each selected node is expanded and redrawn,
    ''' the load-on-demand nodes are loaded together through GetValuesOf, and command states are
    ''' refreshed at the end. A missing context, tree or command manager only logs a debug failure,
    ''' and that step is skipped.
    ''' </summary>
    Protected Function ExecuteSync() As Boolean
        Dim lViewNode As QDbViewNode
        Dim lModelObject As Object
        Dim lLoadNodes As New List(Of QDbViewNode)

        If ViewsCount > 0 Then
            For Each lViewNode In Views
                lViewNode.Expanded = True
                If lViewNode.ModelObject IsNot Nothing Then
                    If CurrentCommandContext IsNot Nothing Then
                        ' The expanded flag of the model object is indexed by area type, so it is
                        ' set only for the area of the current command context.
                        lViewNode.ModelObject.Expanded(CurrentCommandContext.AreaType) = True
                    Else
                        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "Me.CurrentCommandContext Is Nothing")
                    End If
                End If
                If lViewNode.Tree IsNot Nothing Then
                    lViewNode.Tree.InvokeRefresh()
                Else
                    Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "lViewNode.Tree Is Nothing")
                End If

                ' expand
                lModelObject = lViewNode.ModelObject
                If TypeOf lModelObject Is IQDLoadOnDemand Then
                    ' Loaded together after the loop and finished through OutputData, so
                    ' command states are updated and postprocessing runs once per execution.
                    lLoadNodes.Add(lViewNode)
                End If


            Next
        End If

        If lLoadNodes.Count > 0 Then
            ' Runs on this thread; GetValuesOf ends in OutputData, which calls OutputInvoke
            ' directly when the tree needs no invoke.
            GetValuesOf(lLoadNodes)
        End If

        If CurrentCommandManager IsNot Nothing Then
            ' Runs whether or not any node was loaded, so command states reflect the new expanded
            ' flags even when no node implements IQDLoadOnDemand.
            CurrentCommandManager.UpdateAllCommandStates(CurrentCommandManager.CurrentCommandContext)
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "Me.CurrentCommandManager  Is Nothing")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Expands and redraws every selected node on the calling thread, then hands the load-on-demand
    ''' nodes to a single worker and returns True at once; completion is signalled later through
    ''' OutputData. Unlike ExecuteSync it does not check CurrentCommandContext, Me.View or a node's
    ''' Tree for Nothing, so these must be present.
    ''' </summary>
    Protected Function ExecuteAsync() As Boolean
        Dim lViewNode As QDbViewNode
        Dim lModelObject As Object
        Dim lLoadNodes As New List(Of QDbViewNode)
        lViewNode = Me.View
        ' Taken before any worker runs, because the primary node may have left its tree by the
        ' time OutputData needs a control to invoke on.
        mTree = lViewNode.Tree

        ' start new thread for data request only in case of query model
        lModelObject = lViewNode.ModelObject

        If ViewsCount > 0 Then
            For Each lViewNode In Views
                lViewNode.Expanded = True
                If lViewNode.ModelObject IsNot Nothing Then
                    lViewNode.ModelObject.Expanded(CurrentCommandContext.AreaType) = True
                End If
                ' The node is drawn expanded before any data is fetched; its children arrive only
                ' after the worker finishes.
                lViewNode.Tree.InvokeRefresh()

                lModelObject = lViewNode.ModelObject
                If TypeOf lModelObject Is IQDLoadOnDemand Then
                    lLoadNodes.Add(lViewNode)
                End If
            Next
        End If

        If lLoadNodes.Count > 0 Then
            ' One thread loads all load-on-demand nodes in turn.
            mGetDataThread = New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf GetValuesOf))
            mGetDataThread.Name = "GetValues"
            ' The list is passed as the thread argument, which is why GetValuesOf takes Object and
            ' casts it back to List(Of QDbViewNode).
            mGetDataThread.Start(lLoadNodes)
            ' Sleep(0) gives up the rest of the time slice so the new worker can begin
            ' before the method returns.
            Threading.Thread.Sleep(0)
        End If

        Return True

    End Function

    ''' <summary>
    ''' Loads only the primary view's model and finishes through OutputData, like GetValuesOf.
    ''' pIsChanging is reset first, so it becomes True only when that model was not loaded before
    ''' and GetValues(False) returns True.
    ''' </summary>
    Protected Sub GetValues()
        pIsChanging = False
        Try
            If TypeOf Me.View.ModelObject Is IQDLoadOnDemand Then
                Dim lModel As IQDLoadOnDemand = CType(Me.View.ModelObject, IQDLoadOnDemand)
                Dim lLoadedBefore As Boolean = lModel.Loaded
                If lModel.GetValues(False) AndAlso Not lLoadedBefore Then
                    pIsChanging = True
                End If
            End If

        Finally
        End Try

        Me.OutputData()

    End Sub

    ''' <summary>
    ''' Loads the nodes in list order on whichever thread calls it. pIsChanging is set before
    ''' OutputData, so it is already in place when postprocessing runs. Example: three nodes where
    ''' the first was already loaded and the second loads for the first time give False, True,
    ''' False, so pIsChanging ends True.
    ''' </summary>
    Private Sub GetValuesOf(ByVal iViewNodes As Object)
        Dim lChanged As Boolean = False
        For Each lViewNode As QDbViewNode In CType(iViewNodes, List(Of QDbViewNode))
            If LoadValues(lViewNode) Then
                lChanged = True
            End If
        Next
        pIsChanging = lChanged
        Me.OutputData()
    End Sub

    ''' <summary>
    ''' Loaded is read before the load. Because GetValues(False) comes first in the AndAlso, the
    ''' load always runs, and the earlier Loaded value only decides whether it counts as a change. A
    ''' model that is not IQDLoadOnDemand yields False.
    ''' </summary>
    Private Function LoadValues(ByVal iViewNode As QDbViewNode) As Boolean
        Dim lChanged As Boolean = False
        If TypeOf iViewNode.ModelObject Is IQDLoadOnDemand Then
            Dim lModel As IQDLoadOnDemand = CType(iViewNode.ModelObject, IQDLoadOnDemand)
            Dim lLoadedBefore As Boolean = lModel.Loaded
            lChanged = lModel.GetValues(False) AndAlso Not lLoadedBefore
        End If
        Return lChanged
    End Function

    ''' <summary>
    ''' Works from the primary view only, so each call queues or runs a single OutputInvoke however
    ''' many nodes were loaded. When Me.View is Nothing, no output happens.
    ''' </summary>
    Protected Sub OutputData()
        Dim lViewNode As QDbViewNode
        lViewNode = CType(Me.View, QDbViewNode)
        If lViewNode IsNot Nothing Then
            ' On a worker thread, BeginInvoke queues OutputInvoke on the tree's UI thread
            ' without blocking the worker. On the UI thread it is called directly. The node
            ' can be out of its tree when the worker ends (the UI thread redisplays its parent,
            ' which takes the children out until they are added again); the tree it was
            ' expanded in then takes the call.
            Dim lTree As Control = If(lViewNode.TreeView, CType(mTree, Control))
            If lTree.InvokeRequired Then
                Dim d As New QDgGlobal.DelegateForMethodCall(AddressOf OutputInvoke)
                lTree.BeginInvoke(d)
            Else
                Me.OutputInvoke()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the loading code has set pIsChanging, so postprocessing follows
    ''' the load and command states match the expanded nodes.
    ''' </summary>
    Protected Sub OutputInvoke()
        ' gets called after GetValues thread has finished
        CurrentCommandManager.UpdateAllCommandStates(CurrentCommandManager.CurrentCommandContext)
        Me.CommandPostprocessing()
    End Sub


#End Region

#Region " Undo "
    ''' <summary>
    ''' Builds a QDbCommandCollapse from this command, flags it as an undo and returns whatever its
    ''' Execute returns.
    ''' </summary>
    Public Overrides Function Undo() As Boolean
        Dim lCommand As New QDbCommandCollapse(Me)
        lCommand.IsUndo = True
        Return lCommand.Execute()
    End Function
#End Region

#Region " Description "
    ''' <summary>
    ''' Only the undo/redo list text is built here; every other description type comes from the
    ''' base. In the single-node format, {2} is the node and {1} its parent. If the Text description
    ''' is Expand, node Sales under parent Region gives: Expand of Sales for "Region". Three
    ''' selected nodes give: Expand of 3 Nodes.
    ''' </summary>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim lValue As String
            Dim lViewNode As QDbViewNode
            lViewNode = CType(Me.View, QDbViewNode)
            Select Case iDescriptionType
                Case QDeDescriptionType.UndoRedoList
                    If ViewsCount > 1 Then
                        lValue = String.Format("{0} of {1} Nodes", Me.Description(QDeDescriptionType.Text), Views.Count)
                    ElseIf lViewNode Is Nothing OrElse lViewNode.Parent Is Nothing Then
                        lValue = MyBase.Description(QDeDescriptionType.Text)
                    Else
                        lValue = String.Format("{0} of {2} for ""{1}""", Me.Description(QDeDescriptionType.Text), lViewNode.Parent.Text, lViewNode.Text)
                    End If

                Case Else
                    lValue = MyBase.Description(iDescriptionType)
            End Select
            Return lValue
        End Get
    End Property
#End Region

#Region " Visibility "
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        'no need to check further implementations, just the basic accessachieved and visible must be true
        Dim lVisible As Boolean = False
        ' Enabled only when at least one selected view node is collapsed, has children and belongs
        ' to a tree; only Enabled is set here, not the visibility.
        If Me.Visible AndAlso iCommandContext.HasViews Then
            For Each lView As IQDView In iCommandContext.Views
                If TypeOf lView Is QDbViewNode Then
                    Dim lViewNode As QDbViewNode = CType(lView, QDbViewNode)
                    If Not lViewNode.Expanded AndAlso lViewNode.HasChildren AndAlso Not (lViewNode.Tree Is Nothing) Then
                        lVisible = True
                        Exit For
                    End If
                End If
            Next
        End If
        Me.Enabled = lVisible
    End Sub
#End Region

#Region " IsAsync "
    Public Overrides ReadOnly Property IsAsync() As Boolean
        Get
            Dim lAllowed As Boolean
            Dim lView As IQDView

            lView = Me.View
            ' lAllowed starts False, so setting mExecuteSyncOnly forces synchronous execution.
            ' Otherwise the primary view's load-on-demand model must allow it and the base IsAsync
            ' must also be True.
            If mExecuteSyncOnly = False Then
                If Not lView Is Nothing AndAlso TypeOf lView.ModelObject Is IQDLoadOnDemand Then
                    lAllowed = CType(lView.ModelObject, IQDLoadOnDemand).IsAllowed
                Else
                    lAllowed = False
                End If
            End If
            Return lAllowed AndAlso MyBase.IsAsync
        End Get
    End Property

#End Region

End Class

''' <summary>
''' Expands only the primary view node. For a QDcValue or QDbInfoProvider model it then moves the
''' children of mViewNode under that node; for any other model the busy display is cleared at once.
''' </summary>
Class QDbCommandExpandAll
    Inherits QDbCommandBase

#Region " Members "
    ''' <summary>
    ''' Source node whose children OutputInvoke moves under the expanded node.
    ''' </summary>
    Private mViewNode As QDbViewNode
    ''' <summary>
    ''' Loading thread that OutputData joins before any output is made.
    ''' </summary>
    Private mGetDataThread As Threading.Thread
    ''' <summary>
    ''' Runs OutputData, so waiting on the loading thread does not block the caller.
    ''' </summary>
    Private mOutputDataThread As Threading.Thread
#End Region

#Region " Init "
    Protected Overrides Sub Init()
        Init("ExpandAll", QDgConstants.IconId.Nil, "016", "Expand all")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

        pIsAsync = True
        pIsUndoable = False
        pIsChanging = False
        pMultiselectType = QDeMultiselect.Simulate
    End Sub
#End Region

#Region " Constructor "

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

#End Region

#Region " Execution "

    Protected Overrides Function ExecuteCommand() As Boolean

        ' Reads the pIsAsync field rather than the IsAsync property, so after Init the
        ' asynchronous path is taken unless the field is changed.
        If pIsAsync Then
            Return ExecuteAsync()
        Else
            Return ExecuteSync()
        End If

    End Function
#End Region

#Region " Async Execution "
    ''' <summary>
    ''' Performs the same steps as ExecuteAsync in line on the calling thread. It calls OutputInvoke
    ''' directly, which also clears the busy display.
    ''' </summary>
    Protected Function ExecuteSync() As Boolean
        Dim lViewNode As QDbViewNode
        Dim lModelObject As Object
        Dim lGotValues As Boolean

        lViewNode = CType(Me.View, QDbViewNode)
        lModelObject = lViewNode.ModelObject

        lViewNode.Expanded = True
        If lViewNode.ModelObject IsNot Nothing Then
            lViewNode.ModelObject.Expanded(CurrentCommandContext.AreaType) = True
        End If
        lViewNode.TreeView.Refresh()

        If lModelObject IsNot Nothing Then
            If TypeOf lModelObject Is QDcValue Then
                Me.GetValues()

                lGotValues = True

            ElseIf TypeOf lModelObject Is QDbInfoProvider Then
                Me.GetStructures()

                lGotValues = True
            End If

            If lGotValues Then
                Me.OutputInvoke()
            End If

        End If

        If lGotValues = False Then
            ' asynchronous processing not necessary
            CurrentCommandManager.DisplayBusy(False, Me)
        End If
        Return True
    End Function


    Protected Function ExecuteAsync() As Boolean
        Dim lViewNode As QDbViewNode
        Dim lModelObject As Object
        Dim lAsync As Boolean

        lViewNode = CType(Me.View, QDbViewNode)
        lModelObject = lViewNode.ModelObject

        lViewNode.Expanded = True
        If lViewNode.ModelObject IsNot Nothing Then
            lViewNode.ModelObject.Expanded(CurrentCommandContext.AreaType) = True
        End If
        ' The node is redrawn as expanded before any loading thread starts.
        lViewNode.TreeView.Refresh()

        ' start new thread for data request only in case of query model
        If lModelObject IsNot Nothing Then
            If TypeOf lModelObject Is QDcValue Then
                mGetDataThread = New Threading.Thread(AddressOf GetValues)
                mGetDataThread.Name = "GetValues"
                lAsync = True

            ElseIf TypeOf lModelObject Is QDbInfoProvider Then
                mGetDataThread = New Threading.Thread(AddressOf GetStructures)
                mGetDataThread.Name = "GetStructures"
                lAsync = True
            End If

            If lAsync Then
                mOutputDataThread = New Threading.Thread(AddressOf OutputData)
                mOutputDataThread.Name = "OutputData"

                ' The loader has to be started before the output thread, because Join on a thread
                ' that was never started throws.
                mGetDataThread.Start()
                mOutputDataThread.Start()
            End If

        End If

        If lAsync = False Then
            ' asynchronous processing not necessary
            CurrentCommandManager.DisplayBusy(False, Me)
        End If
        Return True

    End Function

    ''' <summary>
    ''' Its work is only the cast of the model object; OutputData waits for this thread to end.
    ''' </summary>
    Protected Sub GetValues()
        Try
            Dim lValue As QDcValue = CType(Me.View.ModelObject, QDcValue)
        Finally
        End Try
    End Sub

    Protected Sub GetStructures()
        Try
            Dim lProvider As QDbInfoProvider = CType(Me.View.ModelObject, QDbInfoProvider)
            ' this is just to invoke synchronising
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs on its own thread. Join blocks it until the loader ends. Invoke, unlike BeginInvoke in
    ''' QDbCommandExpand, then blocks it again until OutputInvoke has finished on the UI thread.
    ''' </summary>
    Protected Sub OutputData()
        ' wait until data arrived
        mGetDataThread.Join()
        Dim lViewNode As QDbViewNode
        lViewNode = CType(Me.View, QDbViewNode)
        If lViewNode.TreeView.InvokeRequired Then
            Dim d As New QDgGlobal.DelegateForMethodCall(AddressOf OutputInvoke)
            lViewNode.TreeView.Invoke(d)
        Else
            Me.OutputInvoke()
        End If
    End Sub

    ''' <summary>
    ''' Replaces the expanded node's children with those of mViewNode inside one BeginInit/EndInit
    ''' pair, then clears the busy display for this command.
    ''' </summary>
    Protected Sub OutputInvoke()
        Dim lViewNode As QDbViewNode
        Dim lNewNode As QDbViewNode
        Dim lTree As QDuHeaderTree
        lViewNode = Me.View
        lTree = lViewNode.Tree
        lTree.BeginInit()
        ' Removes from index 0 until the collection is empty; a SystemException from one removal
        ' is ignored and the loop tries again.
        While lViewNode.Nodes.Count > 0
            Try
                lViewNode.Nodes.RemoveAt(0)
            Catch lException As SystemException
            End Try
        End While

        For Each lNewNode In mViewNode.Nodes
            lViewNode.Nodes.Add(lNewNode)
        Next

        ' nodes moved into lViewNode tree -> initialize them
        lTree.InitNodes(lViewNode)
        lTree.EndInit()
        CurrentCommandManager.DisplayBusy(False, Me)
    End Sub
#End Region


#Region " Undo "
    Public Overrides Function Undo() As Boolean
        Dim lCommand As New QDbCommandCollapse(Me)
        lCommand.IsUndo = True
        Return lCommand.Execute()
    End Function
#End Region

#Region " Description "
    ''' <summary>
    ''' Produces the same undo/redo list text as QDbCommandExpand, but without a Nothing check on
    ''' the primary view.
    ''' </summary>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim lValue As String
            Dim lViewNode As QDbViewNode
            lViewNode = CType(Me.View, QDbViewNode)
            Select Case iDescriptionType
                Case QDeDescriptionType.UndoRedoList
                    If Views.Count > 1 Then
                        lValue = String.Format("{0} of {1} Nodes", Me.Description(QDeDescriptionType.Text), Views.Count)
                    ElseIf lViewNode.Parent Is Nothing Then
                        lValue = MyBase.Description(QDeDescriptionType.Text)
                    Else
                        lValue = String.Format("{0} of {2} for ""{1}""", Me.Description(QDeDescriptionType.Text), lViewNode.Parent.Text, lViewNode.Text)
                    End If

                Case Else
                    lValue = MyBase.Description(iDescriptionType)
            End Select
            Return lValue
        End Get
    End Property
#End Region

#Region " Visibility "
    ''' <summary>
    ''' Like QDbCommandExpand's check but without the tree condition: any selected collapsed node
    ''' with children enables the command.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        'no need to check further implementations, just the basic accessachieved and visible must be true
        Dim lVisible As Boolean = False
        If Me.Visible AndAlso iCommandContext.HasViews Then
            Dim lViewNode As QDbViewNode
            For Each lView As IQDView In iCommandContext.Views
                If TypeOf lView Is QDbViewNode Then
                    lViewNode = CType(lView, QDbViewNode)
                    If Not lViewNode.Expanded AndAlso lViewNode.HasChildren Then
                        lVisible = True
                        Exit For
                    End If
                End If
            Next
        End If
        Me.Enabled = lVisible
    End Sub
#End Region

End Class
