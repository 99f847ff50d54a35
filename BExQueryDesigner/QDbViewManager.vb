Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl

' Interface to window controls
Friend Class QDbViewManager

    ' ### CODE SNIPPET: [Refresh manager] ###
    Private Shared msRedisplayBlockCount As Integer ' = 0 ... default is off
    ''' <summary>
    ''' Views waiting for a batched redisplay, handled from the front, with each view queued at
    ''' most once.
    ''' </summary>
    Private Shared msNeedRefresh As New QDcView("QDbViewManager-NeedRefresh")

    ' set model agressor
    Public Shared Sub RedisplayBlock()
        msRedisplayBlockCount += 1
    End Sub

    ' unblock redisplay after commands
    Public Shared Sub RedisplayUnblock()
        msRedisplayBlockCount -= 1
        ' Views are queued only while the count is exactly zero, so the count is clamped after
        ' the assertion to stop an extra unblock from leaving it below zero.
        Log.Trace.Assert(msRedisplayBlockCount >= 0, QDgGlobal.DisplayClassAndMethod & "- Too many RegisterUnblock calls!")
        ' Performance: This check will never reach the lower bound, except if
        'programming errors exist! If this assertion would ever fire then the
        ' schedule for the release of improvements must be postponed and
        'scheduled to the third quarter of year four billion ... ;-)
        If msRedisplayBlockCount < 0 Then msRedisplayBlockCount = 0
    End Sub

    ' redisplay event handler - called on redisplay necessary
    Private Shared Sub OnRedisplayNeeded(ByVal iSource As Object, ByVal iChangeDetails As QDaChangeDetailEventArgs)
        ' The query check raises notices on its own thread; the queue is only touched on the window's thread.
        If QDbMessageManager.MainWindow IsNot Nothing AndAlso QDbMessageManager.MainWindow.InvokeRequired Then
            QDbMessageManager.MainWindow.BeginInvoke(New IQDDisplayable.RedisplayNecessaryEventHandler(AddressOf OnRedisplayNeeded), iSource, iChangeDetails)
            Return
        End If
        ' Notices that arrive while redisplay is blocked are dropped, not saved for later.
        If msRedisplayBlockCount = 0 Then
            Dim lView As IQDView
            Dim lDisplayContext As QDbDisplayContext

            lView = CType(iSource, IQDView)
            ' The view's display context must be set, since its details are merged below
            ' without a check.
            lDisplayContext = lView.DisplayContext

            ' view will be refreshed only, if it is indeed displayed 
            If (Not lView.RedisplayControl Is Nothing) Then
                ' view is drawn, not disposed
                ' add change details
                ' No details (hidden or hierarchy-active flag changed) mean all changed, as the setter takes Nothing.
                lDisplayContext.RedisplayDetails = If(iChangeDetails Is Nothing, Nothing, lDisplayContext.RedisplayDetails.Merge(iChangeDetails))

                ' queue the view for redisplay
                If msNeedRefresh.Contains(lView) Then
                    ' A view already in the queue is not added a second time.
                    msNeedRefresh.IndexOf(lView) = msNeedRefresh.Count - 1 ' BExC_11243, IndexOf was not implemented correctly -> IndexOf(entry) = index was the correct use of this method
                Else
                    msNeedRefresh.Add(lView, True)
                End If
            End If
        End If
    End Sub
    ' ### END CODE SNIPPET: [Refresh manager] ###

    ' ### CODE SNIPPET: [Redisplay, clear and load info] ###
    ' clear all areas of the window
    Public Shared Sub Clear(ByVal iWindow As QDfMain)
        iWindow.oInfoProvider.Clear()
        iWindow.oFilter.LeftTree.Clear()
        iWindow.oFilter.RightTree.Clear()
        iWindow.oQueryView.oAggregated.Clear()
        iWindow.oQueryView.oRows.Clear()
        iWindow.oQueryView.oColumns.Clear()
        iWindow.oExceptions.Clear()
        iWindow.oConditions.Clear()
        iWindow.oTabularView.Clear()
        iWindow.oCell.Clear(True)
        iWindow.oCellExternal.Clear(True)
        ' The queue is emptied as well, so no queued redisplay reaches panes that were just
        ' cleared.
        msNeedRefresh.Clear()
    End Sub

    ' load the info of all areas of the window
    Public Shared Sub LoadInfo(ByVal iWindow As QDfMain)
        iWindow.oInfoProvider.LoadInfo()
        iWindow.oFilter.LeftTree.LoadInfo()
        iWindow.oFilter.RightTree.LoadInfo()
        iWindow.oQueryView.oAggregated.LoadInfo()
        iWindow.oQueryView.oRows.LoadInfo()
        iWindow.oQueryView.oColumns.LoadInfo()
        iWindow.oExceptions.LoadInfo()
        iWindow.oConditions.LoadInfo()
        iWindow.oTabularView.LoadInfo()
    End Sub

    ' display the query in all areas of the window
    Public Shared Sub Display(ByVal iQuery As QDbQuery, ByVal iWindow As QDfMain)
        Dim lView As IQDView = Nothing
        Dim lNode As QDbViewNode = Nothing
        Dim lDisplayContext As QDbDisplayContext = Nothing

        lView = iQuery.Filter.ToDisplay(QDeAreaType.FilterSpace)
        iWindow.oFilter.LeftTree.Root = CType(lView, QDbViewNode)
        lView = iQuery.Filter.ToDisplay(QDeAreaType.FilterState)
        iWindow.oFilter.RightTree.Root = CType(lView, QDbViewNode)
        lView = iQuery.Sheet.Aggregated.ToDisplay(QDeAreaType.Nil)
        iWindow.oQueryView.oAggregated.Root = CType(lView, QDbViewNode)
        lView = iQuery.Sheet.Rows.ToDisplay(QDeAreaType.Nil)
        iWindow.oQueryView.oRows.Root = CType(lView, QDbViewNode)
        lView = iQuery.Sheet.Columns.ToDisplay(QDeAreaType.Nil)
        iWindow.oQueryView.oColumns.Root = CType(lView, QDbViewNode)
        lView = iQuery.Sheet.Flat.ToDisplay(QDeAreaType.Nil)
        iWindow.oTabularView.Root = CType(lView, QDbViewNode)
        lView = iQuery.Exceptions.ToDisplay(QDeAreaType.Nil)
        iWindow.oExceptions.Root = CType(lView, QDbViewNode)
        lView = iQuery.Conditions.ToDisplay(QDeAreaType.Nil)
        iWindow.oConditions.Root = CType(lView, QDbViewNode)
        lView = iQuery.Sheet.Cells.ToDisplay(QDeAreaType.Nil)
        iWindow.oCell.Root = CType(lView, QDbViewCellRoot)
        lView = CType(iQuery.Sheet.CellsExternal, QDbAreaCell).ToDisplay(QDeAreaType.Nil)
        iWindow.oCellExternal.Root = CType(lView, QDbViewCellRoot)

        ' property selector
        lDisplayContext = New QDbDisplayContext(QDeAreaType.PropertySelector)
        lNode = QDbViewNode.Create(lDisplayContext, "PropertySelector")
        lNode.Deps().Clear()
        lView = iQuery.ToDisplay(lDisplayContext)
        lNode.Add(lView, -1)
        iWindow.oPropertySelector.oTree.Root = lNode

        ' Redisplay notices raised while the roots were being built are discarded.
        msNeedRefresh.Clear()
    End Sub

    ' display the info provider in the window
    Public Shared Sub Display(ByVal iInfoProvider As QDbInfoProvider, ByVal iWindow As QDfMain)
        Dim lView As IQDView = iInfoProvider.ToDisplay()
        iWindow.oInfoProvider.Root = CType(lView, QDbViewNode)
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Redisplay


    Public Shared Sub Redisplay(Optional ByVal iKeepSelectedViews As Boolean = False)
        ' Every control with queued views is put into init mode and every form's layout is
        ' suspended once. The queue is then drained, and each control is ended and each layout
        ' resumed. Event dispatch is suppressed for the whole batch.
        Dim lDisplayContext As QDbDisplayContext
        ' Fix fuer BulkChange
        Dim lDisplayContexts As New Hashtable(msNeedRefresh.Count)
        Dim lContextHashCode As Integer = 0
        'Fuer BExC_18946
        Dim lSelection As ArrayList = Nothing
        Dim lSelectionTree As IQDViewControl = Nothing

        If msNeedRefresh.Count > 0 Then
            Dim lGrids As New ArrayList(msNeedRefresh.Count)

            QDdEventDispatcher.SuppressDispath()

            Dim lEntry As IQDView
            For Each lEntry In msNeedRefresh.ToArray
                ' Views showing the query are still redisplayed below, but their controls are
                ' not batched here.
                If Not lEntry.IsDisposed AndAlso Not (TypeOf lEntry.ModelObject Is QDbQuery) Then
                    Dim lGrid As IQDViewControl = lEntry.RedisplayControl
                    If Not lGrid Is Nothing AndAlso Not lGrids.Contains(lGrid) Then
                        lGrids.Add(lGrid)
                    End If
                End If
            Next

            Dim lForms As New ArrayList(lGrids.Count)
            For Each lGrid As IQDViewControl In lGrids
                If iKeepSelectedViews AndAlso TypeOf lGrid Is QDuHeaderTree AndAlso lGrid.Focused() Then
                    lSelectionTree = lGrid
                    lSelection = New ArrayList(lGrid.SelectedViews)
                End If
                If TypeOf lGrid Is QDiGrid Then
                    Dim IT As QDiGrid = CType(lGrid, QDiGrid)
                    ' BeginInit is skipped for a grid that is already initializing, so init
                    ' mode is not entered twice.
                    If Not IT.Initializing Then
                        IT.BeginInit()
                    End If
                Else
                    lGrid.BeginInit()
                End If

                Dim lForm As Form = CType(lGrid, Control).FindForm()
                If (Not lForm Is Nothing) Then
                    lForms.Add(lForm)
                End If
            Next

            ' Suspend layout
            For Each lForm As Form In lForms
                lForm.SuspendLayout()
            Next

            ' The loop takes from the front and checks the count on every pass, so a view
            ' queued by another view's Redisplay is also handled in this batch.
            While msNeedRefresh.Count > 0
                lEntry = msNeedRefresh.Item(0)
                msNeedRefresh.RemoveAt(0)
                If Not lEntry.IsDisposed Then
                    lEntry.Redisplay()
                    lContextHashCode = lEntry.DisplayContext.GetHashCode()
                    ' Contexts are collected once by hash code so their merged details can be
                    ' reset after all views are drawn.
                    If Not lDisplayContexts.Contains(lContextHashCode) Then
                        lDisplayContexts.Add(lContextHashCode, lEntry.DisplayContext)
                    End If

                    If TypeOf lEntry.RedisplayControl Is QDuHeaderTree AndAlso CType(lEntry.RedisplayControl, QDuHeaderTree).Focused Then
                        lEntry.RedisplayControl.EnsureVisible(lEntry.RedisplayControl.SelectedViewNodes(False))
                    End If
                End If
            End While

            ' Resetting to TextOnly means later notices start merging from the smallest change
            ' again.
            For Each lDisplayContext In lDisplayContexts.Values
                lDisplayContext.RedisplayDetails = QDaChangeDetailEventArgs.TextOnly
            Next

            ' #### Preserve Selection ####
            If iKeepSelectedViews AndAlso lSelectionTree IsNot Nothing Then
                lSelectionTree.SelectedViews = lSelection
            End If
            ' #### Preserve Selection ####

            For Each lGrid As IQDViewControl In lGrids
                lGrid.EndInit()

                'Added for BexC_30747 & BExC_31370
                If TypeOf lGrid Is QDiEditControl Then
                    CType(lGrid, QDiEditControl).RefreshControl()
                End If
                'End Added

            Next

            For Each lForm As Form In lForms
                lForm.ResumeLayout()
            Next

            lGrids.Clear()

            QDdEventDispatcher.EnableDispatch()
        End If
    End Sub

    ' ### END CODE SNIPPET: [Redisplay, clear and load info] ###

End Class

' ### CODE SNIPPET: [View handling] ###
' METHODS INTERFACING WITH THE QDbViewCell
Partial Class QDbViewManager

    ' Declare a viewlist for maintaining the views created per BEx Query Designer instance. 
    ' Refer: Bug 97891
    Private Shared msViewPool As New QDcView("QDbViewManager-ViewPool")

    ' add view to the list
    Public Shared Sub AddViewHandler(ByVal iView As IQDView)
        ' Each view routes its redisplay notices to the refresh queue.
        If (Not iView Is Nothing) Then
            AddHandler iView.RedisplayNecessary, AddressOf OnRedisplayNeeded
        End If
    End Sub

    ' remove view from refresh list
    Public Shared Sub RemoveViewHandler(ByVal iView As IQDView)
        ' A view that is being removed is also taken out of the refresh queue, so it is never
        ' redisplayed afterward.
        If (Not iView Is Nothing) Then
            RemoveHandler iView.RedisplayNecessary, AddressOf OnRedisplayNeeded
            If (msNeedRefresh.Contains(iView)) Then
                msNeedRefresh.Remove(iView)
            End If
        End If
    End Sub

    ' get view pool for review
    Public Shared Function ViewPool() As QDcView
        ViewPool = msViewPool
    End Function


    ''' <summary>
    ''' CStr of an enum gives its number, so an area type whose value is 2 and the id "Q1" give
    ''' the key "2=Q1".
    ''' </summary>
    Public Shared Function ViewPoolKey(ByVal iAreaType As QDeAreaType, ByVal iInstanceId As String) As String
        Return CStr(iAreaType) & "=" & iInstanceId
    End Function

    Public Delegate Sub UpdateHideSelectionEventHandler()
    Public Shared Event UpdateHideSelection As UpdateHideSelectionEventHandler

    Public Shared Sub OnUpdateHideSelection()
        RaiseEvent UpdateHideSelection()
    End Sub

End Class
' ### END CODE SNIPPET: [View handling] ###
