' Hosts three drop areas (aggregated, columns, rows) beside a preview grid that sketches the
' layout built from the nodes dropped into the column and row areas. Settings such as texts,
' context menus, cursor and technical-name presentation are passed on to all three areas. After
' the control loads, layout starts a timer whose handler hands control back to the form thread to
' center the splitters once; Splitter1 and Splitter2 are then kept at the same position. Whenever
' column or row nodes change, a debounce timer schedules DrawPreviewGrid, which sizes the grid
' with PreviewCombCount and fills the headers with PreviewGetCaptions. The grid cancels its click,
' cursor, hit-test, activation and selection events so it only displays.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Collections
Imports System.Windows.Forms
Imports System.Runtime.InteropServices.Marshal
Imports dramevel.bi.et.QueryDesigner.QDgGlobal

Friend Class QDuView
    Inherits System.Windows.Forms.UserControl
    Implements IQDControl, IQDEventDispatcher
    ''' <summary>
    ''' Set in OnLoad; layout events that come before it do not start the splitter timer.
    ''' </summary>
    Dim mLoaded As Boolean
    ''' <summary>
    ''' Becomes True in ResizeSplitters, so the splitters are centered only once even though
    ''' OnLayout runs many times.
    ''' </summary>
    Dim mSplittersInitialized As Boolean
    Dim mSplitterXRelativePosition As Single
    Dim mSplitterYRelativePosition As Single
    ''' <summary>
    ''' System.Timers timers raise Elapsed on a thread-pool thread, so both handlers marshal to the
    ''' UI thread before touching controls. OnLayout replaces this 2000 ms interval with 500 ms.
    ''' </summary>
    Private WithEvents mSplitterTimer As New System.Timers.Timer(2000)
    ''' <summary>
    ''' Restarted by DrawPreviewGridDelayed on each change and stopped in its own handler, so it
    ''' fires once per burst of changes.
    ''' </summary>
    Private WithEvents mPreviewTimer As New System.Timers.Timer(500)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts
        oAggregated.HeaderText = TextPool("055", "Aggregated")
        oAggregated.BackgroundText = TextPool("239", "Drop items here")
        oAggregated.DisplayBackgroundText = True

        oColumns.HeaderText = TextPool("056", "Columns")
        oColumns.BackgroundText = TextPool("239", "Drop items here")
        oColumns.DisplayBackgroundText = True

        oRows.HeaderText = TextPool("057", "Rows")
        oRows.BackgroundText = TextPool("239", "Drop items here")
        oRows.DisplayBackgroundText = True

        LabelText.Text = TextPool("058", "Preview")

        LabelImage.ImageList = QDgGlobal.ImageList
        LabelImage.ImageIndex = QDgConstants.IconId.PreviewLocal
    End Sub

    ''' <summary>
    ''' The same manager and menu are shared by all three areas; LabelText gets its own new, empty
    ''' PopupMenu.
    ''' </summary>
    Public Overridable Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu
        Me.oAggregated.InitContextMenu(iPopupMenuManager, iPopupMenu)
        Me.oColumns.InitContextMenu(iPopupMenuManager, iPopupMenu)
        Me.oRows.InitContextMenu(iPopupMenuManager, iPopupMenu)

        iPopupMenuManager.SetXPContextMenu(LabelText, New Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu)
    End Sub

    Protected Overridable Sub InitImageLists()
        Dim mRes As ImageList = QDgGlobal.ImageList
    End Sub

    Private Sub IQDControl_InitImageLists() Implements IQDControl.InitImageLists
        Call InitImageLists()
    End Sub

    Public Sub InitCommands() Implements IQDControl.InitCommands
    End Sub

    ''' <summary>
    ''' The getter reads oAggregated only and relies on the setter to keep all three areas equal, so
    ''' setting a value directly on a single area would make the getter disagree with the others.
    ''' </summary>
    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return oAggregated.TechnicalNamePresentation
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
            oAggregated.TechnicalNamePresentation = Value
            oColumns.TechnicalNamePresentation = Value
            oRows.TechnicalNamePresentation = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter passes the cursor on to the three areas, while the getter reports the control's
    ''' own cursor.
    ''' </summary>
    Public Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
            Me.oAggregated.Cursor = Value
            Me.oColumns.Cursor = Value
            Me.oRows.Cursor = Value
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        mLoaded = True
    End Sub

    ''' <summary>
    ''' The timer defers centering until layout has settled; once ResizeSplitters has set
    ''' mSplittersInitialized, later layouts no longer enable it.
    ''' </summary>
    Protected Overrides Sub OnLayout(ByVal e As System.Windows.Forms.LayoutEventArgs)
        MyBase.OnLayout(e)
        If mLoaded AndAlso Not mSplittersInitialized Then
            mSplitterTimer.Interval = 500
            mSplitterTimer.Enabled = True
        End If
    End Sub

    Private Sub TimerElapsedHandler( _
        ByVal sender As Object, _
        ByVal e As System.Timers.ElapsedEventArgs _
    ) Handles mSplitterTimer.Elapsed
        Dim mDelegate As DelegateForMethodCall

        ' Disabled first because the timer auto-resets and would fire again; BeginInvoke queues
        ' ResizeSplitters on the form's thread without blocking this pool thread.
        mSplitterTimer.Enabled = False
        mDelegate = New DelegateForMethodCall(AddressOf ResizeSplitters)
        FindForm.BeginInvoke(mDelegate)
    End Sub

    Private Sub ResizeSplitters()
        Dim mForm As Form = FindForm()
        ' Set before the width nudge below, because that nudge triggers layout again and OnLayout
        ' must not re-arm the timer.
        mSplittersInitialized = True
        ' Shrinking the form width by 2 pixels and restoring it forces a relayout and repaint
        ' before the splitter sizes are read.
        With mForm
            .Width -= 2
            .Refresh()
            .Width += 2
        End With
        ' Integer division centers the splitter: with Width 401 and a splitter width of 3,
        ' SplitPosition = 398 \ 2 = 199.
        Splitter1.SplitPosition = (Me.Width - Splitter1.Width) \ 2
        Splitter2.SplitPosition = Splitter1.SplitPosition
        Splitter3.SplitPosition = (Me.Height - Splitter3.Height) \ 2
        mSplitterXRelativePosition = 0.5
        mSplitterYRelativePosition = 0.5
    End Sub

    ''' <summary>
    ''' While one vertical splitter is dragged, imgSplitbar is drawn over the other one so both
    ''' appear to move together; SplitterMovedHandler hides the bar and applies the final position.
    ''' </summary>
    Private Sub SplitterMovingHandler( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.SplitterEventArgs _
    ) Handles Splitter1.SplitterMoving, Splitter2.SplitterMoving
        Dim mSplitter As Splitter = CType(sender, System.Windows.Forms.Splitter)
        Dim mDrawContext As Graphics = CreateGraphics()
        Dim mSplitter2 As New Label
        Dim mPoint As Point

        ' Switch to the splitter that is not being dragged, since the bar is placed over that one.
        If mSplitter Is Splitter1 Then
            mSplitter = Splitter2
        Else
            mSplitter = Splitter1
        End If

        ' Position and height are set only on the first moving event of a drag; later events only
        ' shift the bar sideways.
        If Not imgSplitbar.Visible Then
            mPoint = mSplitter.PointToScreen(mSplitter.Location)
            mPoint = PointToClient(mPoint)
            ' The bar covers the other splitter plus Splitter3's height; when that splitter is
            ' Splitter2, its top is raised by Splitter3's height so the extra length lies above
            ' it.
            imgSplitbar.Height = mSplitter.Height + Splitter3.Height
            If mSplitter Is Splitter1 Then
                imgSplitbar.Top = mPoint.Y
            Else
                imgSplitbar.Top = mPoint.Y - Splitter3.Height
            End If
            imgSplitbar.Visible = True
        End If

        imgSplitbar.Left = e.SplitX
        mDrawContext.Dispose()

    End Sub

    ''' <summary>
    ''' Re-entry guard: assigning SplitPosition below can raise SplitterMoved for the other
    ''' splitter, which would reach this handler while the first call is still running.
    ''' </summary>
    Private mProcessingSplitterEvent As Boolean
    Private Sub SplitterMovedHandler( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.SplitterEventArgs _
    ) Handles Splitter1.SplitterMoved, Splitter2.SplitterMoved
        Dim mSplitter As Splitter = CType(sender, System.Windows.Forms.Splitter)
        If Not mProcessingSplitterEvent Then
            mProcessingSplitterEvent = True

            imgSplitbar.Visible = False
            ' Both splitters are compared with the sender; the one that already matches is left
            ' alone, so only the other one moves.
            If Splitter1.SplitPosition <> mSplitter.SplitPosition Then
                Splitter1.SplitPosition = mSplitter.SplitPosition
            End If
            If Splitter2.SplitPosition <> mSplitter.SplitPosition Then
                Splitter2.SplitPosition = mSplitter.SplitPosition
            End If
            mProcessingSplitterEvent = False
        Else
            ' this can be ignored, inside the current handler we already change
            ' the position of the other splitter.
        End If
    End Sub

#Region "Preview methods and variables"
    ''' <summary>
    ''' Restarting the timer on every call debounces updates: several NodesUpdated events within 500
    ''' ms give a single redraw 500 ms after the last one.
    ''' </summary>
    Private Sub DrawPreviewGridDelayed()
        mPreviewTimer.Stop()
        mPreviewTimer.Interval = 500
        mPreviewTimer.Start()
    End Sub

    Private Sub PreviewTimerElapsedHandler( _
        ByVal sender As Object, _
        ByVal e As System.Timers.ElapsedEventArgs _
    ) Handles mPreviewTimer.Elapsed
        Dim mDelegate As DelegateForMethodCall
        mDelegate = New DelegateForMethodCall(AddressOf DrawPreviewGrid)
        ' Stopping makes the timer one-shot; Invoke runs DrawPreviewGrid synchronously on the
        ' panel's thread and is skipped while the panel has no window handle, which Invoke needs.
        mPreviewTimer.Stop()
        If oPanelPreview.IsHandleCreated Then
            oPanelPreview.Invoke(mDelegate)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the preview: row-area nodes become header columns on the left, column-area nodes
    ''' become header rows on top, and the body is sized from the number of member combinations,
    ''' with each dimension capped at 32.
    ''' </summary>
    Private Sub DrawPreviewGrid()
        Dim mDarkBorder As Syncfusion.Windows.Forms.Grid.GridBorder
        Dim mBeigeBorder As Syncfusion.Windows.Forms.Grid.GridBorder
        Dim mCaptions As New ArrayList()
        Dim mCaptionsCount As Integer
        Dim mCaptionsIndex As Integer
        Dim mRowCount As Integer
        Dim mColCount As Integer
        Dim mSpanRow As Integer
        Dim mSpanCol As Integer
        Dim mPreviewCol As Integer
        Dim mPreviewRow As Integer
        Dim mStyle As Syncfusion.Windows.Forms.Grid.GridStyleInfo = Nothing
        Dim mSetRange As Syncfusion.Windows.Forms.Grid.GridRangeInfo

        oPreview.BeginInit()

        ' Clears every cell including styles, so no cells from a larger earlier layout remain.
        mSetRange = Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cells(0, 0, oPreview.RowCount, oPreview.ColCount)
        oPreview.ClearCells(mSetRange, True)

        Dim mEmptyColumnData As Integer = 0
        Dim mEmptyRowData As Integer = 0

        Dim mRowsCount As Integer
        Dim mColumnsCount As Integer
        Dim mPreviewRows As Integer
        Dim mPreviewCols As Integer
        Dim mHeaderRows As Integer
        Dim mHeaderCols As Integer

        Dim mColumnsRoot As QDbViewNode

        Dim mRowsRoot As QDbViewNode
        mRowsRoot = oRows.Root
        mColumnsRoot = oColumns.Root

        ' At most 10 nodes per area get a header; an area with no nodes is treated as Nothing by
        ' PreviewCombCount.
        If Not mRowsRoot Is Nothing Then
            mRowCount = mRowsRoot.Nodes.Count
            ' take only the first 10 nodes
            mRowCount = Math.Min(mRowCount, 10)
            If mRowCount = 0 Then
                mRowsRoot = Nothing
            End If
        End If

        If Not mColumnsRoot Is Nothing Then
            mColCount = mColumnsRoot.Nodes.Count
            ' take only the first 10 nodes
            mColCount = Math.Min(mColCount, 10)
            If mColCount = 0 Then
                mColumnsRoot = Nothing
            End If
        End If

        ' The names are crossed: combinations from the row area give the number of body rows
        ' (mColumnsCount), and combinations from the column area give the number of body columns
        ' (mRowsCount).
        mColumnsCount = PreviewCombCount(mRowsRoot, mEmptyRowData)
        mRowsCount = PreviewCombCount(mColumnsRoot, mEmptyColumnData)

        ' Example: two column nodes, one of them without members, and 6 row combinations give rows
        ' = Min(6 + 2 - 1, 32) = 7, that is one header row and six body rows.
        mPreviewRows = Math.Min(mColumnsCount + mColCount - mEmptyColumnData, 32)
        mPreviewCols = Math.Min(mRowsCount + mRowCount - mEmptyRowData, 32)

        'Subtracts the emptydata counts of the root nodes (ColCombinations)
        mHeaderRows = mColCount - mEmptyColumnData

        'Subtracts the emptydata counts of the root nodes (RowCombination)
        mHeaderCols = mRowCount - mEmptyRowData

        oPreview.RowCount = mPreviewRows
        oPreview.Rows.FrozenCount = 0
        oPreview.ColCount = mPreviewCols
        oPreview.Cols.FrozenCount = 0
        ' One style object serves three ChangeCells calls; the corner region goes last so it
        ' overrides the header-band styling where the bands overlap.
        mStyle = New Syncfusion.Windows.Forms.Grid.GridStyleInfo

        mDarkBorder = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        mBeigeBorder = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), Color.Beige)
        mStyle.CellAppearance = Syncfusion.Windows.Forms.Grid.GridCellAppearance.Flat

        mStyle.BackColor = Color.LightSteelBlue
        mStyle.Borders.Top = mBeigeBorder
        mStyle.Borders.Bottom = mDarkBorder
        mStyle.Borders.Left = mDarkBorder
        mStyle.Borders.Right = mDarkBorder
        ' Top header band: rows 0 to mHeaderRows across all columns, blue with a beige top edge.
        mSetRange = Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cells(0, 0, mHeaderRows, mPreviewCols)
        oPreview.ChangeCells(mSetRange, mStyle)

        mStyle.Borders.Top = mDarkBorder
        mStyle.Borders.Bottom = mDarkBorder
        mStyle.Borders.Left = mBeigeBorder
        mStyle.Borders.Right = mDarkBorder
        ' Left header band: all rows in columns 0 to mHeaderCols, blue with a beige left edge.
        mSetRange = Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cells(0, 0, mPreviewRows, mHeaderCols)
        oPreview.ChangeCells(mSetRange, mStyle)

        mSetRange = Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cells(0, 0, mHeaderRows, mHeaderCols)
        mStyle.ResetBaseStyle()
        mStyle.Borders.All = mDarkBorder
        mStyle.BackColor = BackColor
        oPreview.ChangeCells(mSetRange, mStyle)

        ' Row-area nodes are written from last to first, moving leftward from the innermost header
        ' column. The innermost node repeats its captions on every row, and each outer node steps
        ' by the product of the caption counts inside it. Example: captions a,b on the last node
        ' and x,y,z on the one before give a,b,a,b,a,b in one column and x,y,z on every second row
        ' to its left.
        mSpanRow = 1

        mPreviewCol = mHeaderCols
        Dim mCount As Integer = mRowCount

        While mCount >= 1
            mCaptions.Clear()
            ' Nodes without captions are skipped without using a column, matching the empty count
            ' subtracted from mHeaderCols.
            If PreviewGetCaptions(CType(mRowsRoot.Nodes.Item(mCount - 1), QDbViewNode), mCaptions) Then
                mPreviewRow = mHeaderRows + 1
                mCaptionsIndex = 0
                mCaptionsCount = mCaptions.Count
                ' Stops at the grid edge or after mColumnsCount body rows, whichever comes first;
                ' Mod cycles through the captions.
                While mPreviewRow <= mPreviewRows AndAlso mPreviewRow - mHeaderRows <= mColumnsCount
                    mStyle = oPreview.Item(mPreviewRow, mPreviewCol)
                    mStyle.Text = mCaptions.Item(mCaptionsIndex Mod mCaptionsCount).ToString
                    mStyle.Borders.Top = mBeigeBorder
                    mCaptionsIndex += 1
                    mPreviewRow += mSpanRow
                End While
                mSpanRow *= mCaptionsCount
                mPreviewCol -= 1
            End If
            mCount -= 1

        End While


        ' The column area uses the same scheme transposed: captions run across columns, and each
        ' outer node is written one header row higher.
        mSpanCol = 1
        mPreviewRow = mHeaderRows
        mCount = mColCount
        While mCount >= 1
            mCaptions.Clear()
            If PreviewGetCaptions(CType(mColumnsRoot.Nodes.Item(mCount - 1), QDbViewNode), mCaptions) Then
                mPreviewCol = mHeaderCols + 1
                mCaptionsIndex = 0
                mCaptionsCount = mCaptions.Count
                While mPreviewCol <= mPreviewCols AndAlso mPreviewCol - mHeaderCols <= mRowsCount
                    mStyle = oPreview.Item(mPreviewRow, mPreviewCol)
                    mStyle.Text = mCaptions.Item(mCaptionsIndex Mod mCaptionsCount).ToString
                    mStyle.Borders.Left = mBeigeBorder
                    mCaptionsIndex += 1
                    mPreviewCol += mSpanCol
                End While
                mSpanCol *= mCaptionsCount
                mPreviewRow -= 1
            End If
            mCount -= 1
        End While

        oPreview.EndInit()
    End Sub

    ''' <summary>
    ''' Counts member combinations for an area. A structure node multiplies the result by its number
    ''' of IQDStructureMember elements whose Hidden value resolves to an empty string; any other
    ''' node doubles it, matching the two captions from PreviewGetCaptions. Structure nodes with no
    ''' such members add to eEmptyData instead. Example: a structure with 3 members, a plain node
    ''' and a structure with none give 6 with eEmptyData = 1. Nothing gives 1. Unlike
    ''' DrawPreviewGrid, it walks all nodes, not just the first 10.
    ''' </summary>
    Private Function PreviewCombCount(ByVal iRootNode As QDbViewNode, ByRef eEmptyData As Integer) As Integer
        Dim mNode As QDbViewNode
        Dim mResult As Integer = 1
        Dim mCount As Integer

        eEmptyData = 0

        If Not iRootNode Is Nothing Then
            For Each mNode In iRootNode.Nodes
                If TypeOf mNode.ModelObject Is QDbStructure Then
                    mCount = 0
                    For Each mElement As QDbElement In CType(mNode.ModelObject, QDbStructure).Using
                        If TypeOf mElement Is IQDStructureMember AndAlso _
                           mElement.Hidden.ValueResolved = "" Then
                            mCount += 1
                        End If
                    Next
                    If mCount = 0 Then
                        eEmptyData += 1
                    Else
                        ' The product is computed in Long and clamped to 2050, so large member
                        ' counts cannot overflow Integer.
                        mResult = CInt(Math.Min(CLng(mResult) * mCount, 2050L))
                    End If
                ElseIf mResult < 2050 Then
                    mResult *= 2
                End If
            Next
        End If

        Return mResult
    End Function

    ''' <summary>
    ''' Collects exactly the members PreviewCombCount counts, so caption counts and combination
    ''' counts agree. A plain node gets two captions made from its text. Returns False for a
    ''' structure with no such members and, by reaching the end, for Nothing.
    ''' </summary>
    Private Function PreviewGetCaptions(ByVal iNode As QDbViewNode, ByVal eCaptions As ArrayList) As Boolean
        Dim mCount As Integer
        If Not iNode Is Nothing Then
            If TypeOf iNode.ModelObject Is QDbStructure Then
                mCount = 0
                For Each mElement As QDbElement In CType(iNode.ModelObject, QDbStructure).Using
                    If TypeOf mElement Is IQDStructureMember AndAlso _
                       mElement.Hidden.ValueResolved = "" Then
                        mCount += 1
                        eCaptions.Add(mElement.Text.ValueResolvedPlain)
                    End If
                Next
                Return mCount > 0
            Else
                eCaptions.Add("a-" + iNode.Text)
                eCaptions.Add("b-" + iNode.Text)
                Return True
            End If
        End If
    End Function

#End Region

    'to dispatching events

    Public ReadOnly Property EventDispatcher() As dramevel.bi.et.QueryDesigner.QDdEventDispatcher Implements dramevel.bi.et.QueryDesigner.IQDEventDispatcher.EventDispatcher
        Get
            Return Me.oEventDispatcher
        End Get
    End Property

    ''' <summary>
    ''' Only changes in the column and row areas redraw the preview; the aggregated area is not
    ''' wired here.
    ''' </summary>
    Private Sub NodesUpdatedHandler(ByVal iSender As Object, ByVal iE As System.EventArgs) Handles oColumns.NodesUpdated, oRows.NodesUpdated
        DrawPreviewGridDelayed()
    End Sub

    Private Sub oPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DrawPreviewGrid()
    End Sub

    'handling all clicks in preview grid
    Private Sub oPreview_CellClick(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs) Handles oPreview.CellClick
        ' Cancelling these grid events keeps the preview from reacting to mouse input or
        ' selection.
        e.Cancel = True
    End Sub

    Private Sub oPreview_CellCursor(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellCursorEventArgs) Handles oPreview.CellCursor
        e.Cancel = True
    End Sub

    Private Sub oPreview_CellHitTest(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCellHitTestEventArgs) Handles oPreview.CellHitTest
        e.Cancel = True
    End Sub

    Private Sub oPreview_CurrentCellActivating(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCurrentCellActivatingEventArgs) Handles oPreview.CurrentCellActivating
        e.Cancel = True
    End Sub

    Private Sub oPreview_SelectionChanging(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridSelectionChangingEventArgs) Handles oPreview.SelectionChanging
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' LabelText is disabled while it has focus and enabled again when focus leaves it.
    ''' </summary>
    Private Sub LabelText_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelText.GotFocus
        LabelText.Enabled = False
    End Sub

    Private Sub LabelText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelText.LostFocus
        LabelText.Enabled = True
    End Sub
End Class
