' Shows a QDbViewCellRoot model as a Syncfusion grid and translates the grid's mouse, keyboard,
' selection and editing callbacks into the IQDViewControl item events. Setting Root binds the
' model to the grid and calls RefreshGrid, which rebuilds every cell from the model's view cells
' and stores each view cell in its grid cell's Tag. FromTag turns a grid cell back into its view
' cell, and SelectedViewNodes uses it to report the selection. Editing needs two left-button
' releases on the same cell (mouse-up sets mEditAllowed), and the edit is then offered to
' ItemBeforeEdit handlers, which can cancel it. Ctrl or Shift selections are checked against the
' model's IsMultiSelectAllowed before the grid may extend them.
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports System.ComponentModel
Imports System.Drawing


#Region "QDiGrid"
''' -----------------------------------------------------------------------------
''' Project	 : QueryDesigner
''' Class	 : QDiGrid
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Base class of all grid based views 
''' </summary>
''' -----------------------------------------------------------------------------
Friend Class QDiGrid
    Inherits Syncfusion.Windows.Forms.Grid.GridControl
    Implements IQDControl, IQDViewControl



#Region "Variables"
    ''' <summary>
    ''' Starts as QDbViewCellRoot.Empty and not Nothing, so DisplayContext and the Root getter
    ''' return a usable object before any model is assigned.
    ''' </summary>
    Private mRoot As QDbViewCellRoot = QDbViewCellRoot.Empty
    Private mCounter As Integer
    ''' <summary>
    ''' Row and column of the previous left or right mouse release. The starting value -1 matches no
    ''' real cell, so the first click on a grid can never enable editing.
    ''' </summary>
    Private mLastClickedRow As Integer = -1, mLastClickedCol As Integer = -1
    ''' <summary>
    ''' Set only in OnGridControlMouseUp and cleared when an edit completes or the editing control
    ''' loses focus. It decides whether OnCurrentCellStartEditing lets an edit begin and whether the
    ''' current cell is drawn with a tinted fill instead of the normal border.
    ''' </summary>
    Private mEditAllowed As Boolean
    ''' <summary>
    ''' Raised by OnCurrentCellActivated and lowered by OnSelectionChanged, so it is still set only
    ''' if the current cell moved without a selection change after it; UpdateSelection uses that to
    ''' repair the selection.
    ''' </summary>
    Private mCellActivated As Boolean
    Private mShowSelectionInView As Boolean = False
    ''' <summary>
    ''' Recorded in OnKeyDown so that OnSelectionChanging can tell which arrow key extended a
    ''' keyboard selection.
    ''' </summary>
    Private mLastKeyPressed As System.Windows.Forms.Keys
    ''' <summary>
    ''' One instance is reused for every before-edit and after-edit event, and each raise calls Init
    ''' on it first. Handlers should not keep it after the event returns.
    ''' </summary>
    Private mItemEditEventArgs As New QDaItemEditEventArgs


#End Region

#Region "Initializations and constants"

    ''' <summary>
    ''' Shared setup run from the constructor. It caches the four base styles, subscribes to the
    ''' shared hide-selection event, and fixes the defaults of the standard cell style.
    ''' </summary>
    Private Sub OnNew()
        Dim lStyleStandard As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Dim lStyleHeader As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Dim lStyleHeaderRow As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Dim lStyleHeaderColumn As Syncfusion.Windows.Forms.Grid.GridStyleInfo

        lStyleStandard = CellStyleStandard
        lStyleHeader = CellStyleHeader
        lStyleHeaderRow = CellStyleHeaderRow
        lStyleHeaderColumn = CellStyleHeaderColumn

        ' The event is raised through the QDbViewManager class, so it holds a reference to this
        ' grid until Dispose removes the handler.
        AddHandler QDbViewManager.UpdateHideSelection, AddressOf UpdateHideSelectionHandler

        ' These flags live on the shared GridStyleInfoStore and not on this instance. They mark
        ' the Tag property as neither cloneable nor disposable for every grid in the process,
        ' which matters because Tag holds view cells that are owned by the model.
        Syncfusion.Windows.Forms.Grid.GridStyleInfoStore.TagProperty.IsCloneable = False
        Syncfusion.Windows.Forms.Grid.GridStyleInfoStore.TagProperty.IsDisposable = False

        lStyleStandard.AllowEnter = True
        lStyleStandard.CellType = "TextBox"
        lStyleStandard.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        lStyleStandard.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        lStyleStandard.WrapText = False
        ' Text is kept to one line and cut with an ellipsis. RefreshGrid and the key handler still
        ' resize row heights to fit the text.
        lStyleStandard.Trimming = StringTrimming.EllipsisCharacter

        ' Row 1 and column 1 are the header row and header column built by RefreshGrid. Freezing
        ' them keeps the headers visible while the grid scrolls.
        Rows.FrozenCount = 1
        Cols.FrozenCount = 1
    End Sub

    Public Overridable Sub InitTexts() Implements IQDControl.InitTexts
    End Sub

    Public Overridable Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, _
                                           ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu
        ' Attaches the menu to this grid through the manager, so the menu opens on right-click.
        ' OnGridControlMouseDown moves the current cell first.
        iPopupMenuManager.SetXPContextMenu(Me, iPopupMenu)
    End Sub

    Protected Overridable Sub InitImageLists() Implements IQDControl.InitImageLists
        Dim lImageList As System.Windows.Forms.ImageList = QDgGlobal.ImageList

        ' Assigning the list to the Standard base style lets every cell that inherits Standard
        ' show images from the global list.
        CellStyleStandard.ImageList = lImageList
    End Sub

    Public Sub InitCommands() Implements IQDControl.InitCommands
    End Sub

    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            ' Grids do not support a technical-name presentation: the getter always returns Nil
            ' and the setter ignores the value.
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
        End Set
    End Property

    Public Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
        End Set
    End Property

#End Region

#Region "Register events"

#Region "ItemDoubleClick"
    Public Event ItemDoubleClick(ByVal sender As Object, ByVal e As EventArgs) Implements IQDViewControl.ItemDoubleClick

    Protected Overridable Sub OnItemDoubleClick(ByVal iE As EventArgs)
        RaiseEvent ItemDoubleClick(Me, iE)
    End Sub

#End Region

#Region "ItemSelectionChanged"
    Public Event ItemSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Implements IQDViewControl.ItemSelectionChanged

    Protected Overridable Sub OnItemSelectionChanged(ByVal iE As EventArgs)
        RaiseEvent ItemSelectionChanged(Me, iE)
    End Sub

#End Region

#Region "ItemDrag"
    Public Event ItemDrag(ByVal sender As Object, ByVal e As QDaDragDropEventArgs) Implements IQDViewControl.ItemDrag

    Protected Overridable Sub OnItemDrag(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDrag(Me, iE)
    End Sub

#End Region

#Region "ItemDragOver"
    Public Event ItemDragOver(ByVal sender As Object, ByVal e As QDaDragDropEventArgs) Implements IQDViewControl.ItemDragOver

    Protected Overridable Sub OnItemDragOver(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDragOver(Me, iE)
    End Sub

#End Region

#Region "ItemDragDrop"
    Public Event ItemDragDrop(ByVal sender As Object, ByVal e As QDaDragDropEventArgs) Implements IQDViewControl.ItemDragDrop

    Protected Overridable Sub OnItemDragDrop(ByVal iE As QDaDragDropEventArgs)
        RaiseEvent ItemDragDrop(Me, iE)
    End Sub

#End Region

#Region "ItemBeforeEdit"
    Public Event ItemBeforeEdit(ByVal sender As Object, ByVal e As QDaItemEditEventArgs) Implements IQDViewControl.ItemBeforeEdit

    Protected Overridable Sub OnItemBeforeEdit(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemBeforeEdit(Me, iE)
    End Sub

#End Region

#Region "ItemTextChanged"
    Public Event ItemTextChanged(ByVal sender As Object, ByVal e As QDaItemEditEventArgs) Implements IQDViewControl.ItemTextChanged

    Protected Overridable Sub OnItemTextChanged(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemTextChanged(Me, iE)
    End Sub

#End Region

#Region "ItemTextValidate"
    Public Event ItemTextValidate(ByVal sender As Object, ByVal e As QDaItemEditEventArgs) Implements IQDViewControl.ItemTextValidate

    Protected Overridable Sub OnItemTextValidate(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemTextValidate(Me, iE)
    End Sub

#End Region

#Region "ItemAfterEdit"
    Public Event ItemAfterEdit(ByVal sender As Object, ByVal e As QDaItemEditEventArgs) Implements IQDViewControl.ItemAfterEdit

    Protected Overridable Sub OnItemAfterEdit(ByVal iE As QDaItemEditEventArgs)
        RaiseEvent ItemAfterEdit(Me, iE)
    End Sub
#End Region

#End Region

#Region "Properties & methods"

    ''' <summary>
    ''' The Static local is initialised once for each grid instance on the first call, so later
    ''' calls return the same GridStyleInfo object from BaseStylesMap. Changes made to it, as OnNew
    ''' and InitImageLists do, affect every cell whose base style is Standard.
    ''' </summary>
    Private Function CellStyleStandard() As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Static Val As Syncfusion.Windows.Forms.Grid.GridStyleInfo = _
            Me.BaseStylesMap("Standard").StyleInfo
        Return Val
    End Function

    Private Function CellStyleHeader() As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Static Val As Syncfusion.Windows.Forms.Grid.GridStyleInfo = _
            Me.BaseStylesMap("Header").StyleInfo
        Return Val
    End Function

    Private Function CellStyleHeaderRow() As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Static Val As Syncfusion.Windows.Forms.Grid.GridStyleInfo = _
            Me.BaseStylesMap("Row Header").StyleInfo
        Return Val
    End Function

    Private Function CellStyleHeaderColumn() As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Static Val As Syncfusion.Windows.Forms.Grid.GridStyleInfo = _
            Me.BaseStylesMap("Column Header").StyleInfo
        Return Val
    End Function


    Public Sub New()
        MyBase.New()

        ' OnNew must run after MyBase.New, because the base styles it reads from BaseStylesMap
        ' exist only once the Syncfusion grid is built.
        OnNew()
    End Sub

    ''' <summary>
    ''' The model object which is displayed by this view
    ''' </summary>
    Public Property Root() As QDbViewCellRoot
        Get
            Return Me.mRoot
        End Get
        Set(ByVal Value As QDbViewCellRoot)
            ' The check is by reference, so assigning the same root instance again does not
            ' rebuild the grid. To redraw after the model changes, call RefreshGrid directly.
            If Not Value Is Me.mRoot Then
                Me.mRoot = Value
                ' When Nothing is assigned, the field is cleared but the grid keeps its old cells;
                ' only DisplayContext changes, falling back to Empty.
                If Me.mRoot Is Nothing Then
                Else
                    ' The root gets a link back to this grid before RefreshGrid runs, because
                    ' RefreshGrid reads the root's grid size and cells and hands each grid cell to
                    ' its view cell through UpdateCell.
                    Me.mRoot.SetGrid(Me)
                    Me.RefreshGrid()
                End If
            Else
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whether selection of objects is shown in the last grid
    ''' </summary>
    <DefaultValue(False), Category("Behaviour"), _
    Description("For all grids having this property set, the selection is shown in the last one grid which had the focus")> _
    Public Property ShowSelectionInView() As Boolean
        Get
            Return Me.mShowSelectionInView
        End Get
        Set(ByVal Value As Boolean)
            Me.mShowSelectionInView = Value
            Return
        End Set
    End Property

    ''' <summary>
    ''' First clear everything on the grid, then recreate everything
    ''' </summary>
    Public Sub RefreshGrid()
        ' Uses mRoot without a Nothing check. The Root setter calls it only after assigning a
        ' non-Nothing root, and other callers must make sure the same holds.
        Dim lType As QDeAreaType
        Dim lCurrentRow, lCurrentCol, lCountHiddenRows, lCountHiddenCols As Integer
        Dim lCell As QDbViewCell
        Dim lCellView As Syncfusion.Windows.Forms.Grid.GridStyleInfo = Nothing
        Dim lGridRangeInfo As Syncfusion.Windows.Forms.Grid.GridRangeInfo
        Dim lCountHiddenTotal As Integer = 1

        ' The area type picks the header styles. CellExternal areas get no separate column
        ' headers, and their data cells keep the style they had after ClearCells.
        lType = Me.DisplayContext.AreaType

        Dim gridRangeInfoList As New Syncfusion.Windows.Forms.Grid.GridRangeInfoList
        lGridRangeInfo = Nothing

        ' Clear first
        Me.ClearCells(Me.GridCellsRange, True)

        ' The grid size comes from the model, and every view cell's RowGrid and ColumnGrid is used
        ' as a direct index into this range. Row 1 and column 1 hold the headers.
        Me.ColCount = Me.mRoot.ColumnGrid
        Me.RowCount = Me.mRoot.RowGrid

        If Not Me.mRoot.Cells Is Nothing Then
            Dim lCellModel As QDbViewCell

            For Each lCellModel In Me.mRoot.Cells
                lCurrentRow = lCellModel.RowGrid
                lCurrentCol = lCellModel.ColumnGrid

                lCellView = Me(lCurrentRow, lCurrentCol)

                ' The corner cell (1,1) is only styled and filled when its model object is a
                ' QDbArea; any other model there leaves the corner blank.
                If lCurrentRow = 1 AndAlso lCurrentCol = 1 AndAlso _
                    Not TypeOf lCellModel.ModelObject Is QDbArea Then
                    'do nothing
                Else
                    If lCurrentRow = 1 AndAlso lCurrentCol = 1 Then
                        ' For example, a CellExternal area puts "Column Header" on the corner, and
                        ' any other area type puts "Header".
                        lCellView.BaseStyle = IIf(lType = QDeAreaType.CellExternal, "Column Header", "Header").ToString
                    ElseIf lCurrentCol = 1 AndAlso lCurrentRow > 1 Then
                        Try
                            lCellView.BaseStyle = "Row Header"
                            ' A row is first shown again and then hidden only if its header
                            ' formula is inverse. Rows hidden by an earlier refresh therefore
                            ' become visible when their formula has stopped being inverse.
                            Me.Rows.Hidden(lCurrentRow) = False
                            If TypeOf lCellModel.ModelObject Is QDbFormula Then
                                If CType(lCellModel.ModelObject, QDbFormula).IsInverse = True Then
                                    Me.Rows.Hidden(lCurrentRow) = True
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    ElseIf lCurrentRow = 1 AndAlso lCurrentCol > 1 AndAlso _
                        Not lType = QDeAreaType.CellExternal Then
                        Try
                            lCellView.BaseStyle = "Column Header"
                            Me.Cols.Hidden(lCurrentCol) = False
                            If TypeOf lCellModel.ModelObject Is QDbFormula Then
                                If CType(lCellModel.ModelObject, QDbFormula).IsInverse = True Then
                                    ' Columns follow the same rule as rows: an inverse formula in
                                    ' row 1 hides its column.
                                    Me.Cols.Hidden(lCurrentCol) = True
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Else
                        If Not lType = QDeAreaType.CellExternal Then
                            lCellView.BaseStyle = "Standard"
                        End If
                    End If

                    ' The view cell fills the grid cell (text, Tag and other style values) after
                    ' its base style is set, so the values it sets take precedence over the
                    ' inherited ones.
                    lCellModel.UpdateCell(lCellView)

                    ' The flag is consumed here, so a view cell asks for focus only once. All
                    ' flagged cells are selected together after the loop.
                    If lCellModel.FocusOnNextRefresh Then
                        lCellModel.FocusOnNextRefresh = False
                        gridRangeInfoList.Add(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cell(lCurrentRow, lCurrentCol))
                    End If
                End If
            Next

            ' update the selections on the grid

            QDdEventDispatcher.EnableDispatchForceBegin()

            ' The selection is replaced between the dispatcher's force-begin and force-end calls,
            ' which must stay paired around this block.
            Me.Selections.Clear()

            For Each lGridRangeInfo In gridRangeInfoList
                Me.Selections.Add(lGridRangeInfo)
            Next

            QDdEventDispatcher.EnableDispatchForceEnd()
        End If

        ' Rows grow to fit their content after all cells are filled, because the text style does
        ' not wrap.
        Me.RowHeights.ResizeToFit(Me.GridCellsRange)
    End Sub


#Region "Implementation of IQDViewControl"

    ''' <summary>
    ''' The interface member is implemented privately so that it can return the base Control.Focused
    ''' value without conflicting with that inherited member.
    ''' </summary>
    Private Function Focused() As Boolean Implements IQDViewControl.Focused
        Return MyBase.Focused
    End Function

    Public Property SelectedViews() As System.Collections.ArrayList Implements IQDViewControl.SelectedViews
        Get
            ' Grids report their selection through SelectedViewNodes. This property always returns
            ' Nothing and its setter does nothing.
            Return Nothing
        End Get
        Set(ByVal Value As System.Collections.ArrayList)
        End Set
    End Property

    ''' <summary>
    ''' Exposes the typed Root through the interface as an IQDView.
    ''' </summary>
    Private ReadOnly Property Root1() As IQDView Implements IQDViewControl.Root
        Get
            Return Root
        End Get
    End Property

    ''' <summary>
    ''' Return a display context
    ''' </summary>
    ''' <returns>Display context mapping to a misc menu bitmap</returns>
    <Browsable(False)> _
    Public ReadOnly Property DisplayContext() As QDbDisplayContext Implements IQDViewControl.DisplayContext
        Get
            If Me.Root Is Nothing Then
                ' Callers can read AreaType without checking for a root first; RefreshGrid relies
                ' on this.
                Return QDbDisplayContext.Empty
            Else
                Return Me.Root.DisplayContext
            End If
        End Get
    End Property


    ''' <summary>
    ''' The Tag holds either the view cell itself or a string key that is looked up in
    ''' QDbViewManager.ViewPool. An empty Tag gives Nothing. Any other type logs a debug failure and
    ''' the function then returns the default Nothing.
    ''' </summary>
    Private Function FromTag(ByVal iItem As Syncfusion.Windows.Forms.Grid.GridStyleInfo) As QDbViewCell
        Dim lObject As Object = iItem.Tag

        If TypeOf lObject Is QDbViewCell Then
            Return CType(lObject, QDbViewCell)

        ElseIf TypeOf lObject Is String Then
            Return CType(QDbViewManager.ViewPool.Item(CType(lObject, String)), QDbViewCell)

        ElseIf lObject Is Nothing Then
            Return Nothing
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- wrong object in Tag", "")
        End If
    End Function

    ''' <summary>
    ''' Collect the views linked with the model cell at the selection cell.
    ''' </summary>
    ''' <param name="iIsDragDrop">
    ''' whether this action is for DragDrop
    ''' </param>
    ''' <returns>
    ''' QDcView including the selected views, i.e. the views linked with the 
    ''' model cell at the selection cell.
    ''' </returns>
    Public Function SelectedViewNodes(ByVal iIsDragDrop As Boolean) As QDcView Implements IQDViewControl.SelectedViewNodes
        ' Being Static in an instance method, the collection belongs to this grid and is cleared
        ' and refilled on each call. Every call returns the same object, so a caller must copy it
        ' before anything else calls this method.
        Static lSelectedViews As QDcView
        Dim lCellView As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Dim lColumn, lCounter, lRow As Integer
        Dim lRange As Syncfusion.Windows.Forms.Grid.GridRangeInfo = Nothing
        Dim ranges As Syncfusion.Windows.Forms.Grid.GridRangeInfoList = Nothing

        lRange = Nothing

        If lSelectedViews Is Nothing Then
            lSelectedViews = New QDcView("QDiGrid-SelectedViewNodes")
        End If
        lSelectedViews.Clear()

        Me.Selections.GetSelectedRanges(ranges, True)

        ' Each range is walked cell by cell. The loop also stops once the row or column passes
        ' RowCount or ColCount, which bounds ranges that reach past the grid. lCounter counts all
        ' visited cells over all ranges.
        For Each lRange In ranges
            If lRange.GetFirstCell(lRow, lColumn) Then
                Do
                    lCounter = lCounter + 1
                    lCellView = Me.Item(lRow, lColumn)
                    ' Only tags that are QDbViewCell objects are collected here; cells whose Tag
                    ' is a pool key string are skipped.
                    If lCellView.Tag Is Nothing OrElse Not TypeOf lCellView.Tag Is QDbViewCell Then
                    Else
                        lSelectedViews.Add(Me.FromTag(lCellView), False)
                    End If
                Loop Until Not lRange.GetNextCell(lRow, lColumn) OrElse (lRow > Me.RowCount Or lColumn > Me.ColCount)
            End If
        Next


        ' Fallback for a single cell with no view cell, such as an empty data cell: the root
        ' stands for the selection. lRange is still the last range from the loop and supplies that
        ' cell's position.
        If lSelectedViews.Count = 0 AndAlso Not Me.Root Is Nothing AndAlso _
                lCounter = 1 Then

            lSelectedViews.Add(Me.Root, False)
            lRange.GetFirstCell(lRow, lColumn)
            If Me.Root.DisplayContext.AreaType = QDeAreaType.CellNormal Then
                ' For a data cell at (4,3) the row header is read from (4,1) and the column header
                ' from (1,3), and their model objects become the root's row and column sources.
                Dim lRowHeader As QDbViewCell = Me.FromTag(Me.Item(lRow, 1))
                Dim lColumnHeader As QDbViewCell = Me.FromTag(Me.Item(1, lColumn))
                ' A cell without a header view has no source, so none of an earlier selection stays.
                Me.Root.RowSource = Nothing
                Me.Root.ColumnSource = Nothing
                If Not lRowHeader Is Nothing Then
                    Me.Root.RowSource = CType(lRowHeader.ModelObject, IQDStructureMember)
                End If
                If Not lColumnHeader Is Nothing Then
                    Me.Root.ColumnSource = CType(lColumnHeader.ModelObject, IQDStructureMember)
                End If
            End If
        End If

        'return the selected views
        Return lSelectedViews
    End Function

    ''' <summary>
    ''' Ensure that all views are visible after calling this method
    ''' </summary>
    ''' <param name="iViews">Views which must be visible</param>
    ''' <returns>Always False</returns>
    Public Function EnsureVisible(ByVal iViews As QDcView) As Boolean Implements IQDViewControl.EnsureVisible
        ' The return value is never assigned, so the function returns False. Only view cells are
        ' handled; if the first entry is Nothing or another kind of view, the grid is left
        ' unchanged.
        Dim lCell As QDbViewCell

        If iViews(0) Is Nothing Then
        ElseIf TypeOf iViews(0) Is QDbViewCell Then
            ' Every given view cell is selected at its RowGrid and ColumnGrid, replacing the
            ' previous selection.
            Me.Selections.Clear(False)

            For Each lCell In iViews
                Me.Selections.Add(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cell(lCell.RowGrid, lCell.ColumnGrid))
            Next

            ' scroll cell into view
            Me.Select()

            lCell = CType(iViews(0), QDbViewCell)
            ' Only the first view is scrolled into sight and made the current cell, so with
            ' several views the others can stay off screen.
            Me.ScrollCellInView(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cell(lCell.RowGrid, lCell.ColumnGrid))

            ' set current cell
            Me.CurrentCell.MoveTo(lCell.RowGrid, lCell.ColumnGrid, Syncfusion.Windows.Forms.Grid.GridSetCurrentCellOptions.BeginEndUpdate, False)
        End If
    End Function
#End Region

#End Region

#Region "Syncfusion: Event handlers"
    Protected Overrides Sub OnCellDoubleClick(ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs)
        MyBase.OnCellDoubleClick(e)
        ' Any double click, including one on a header, raises ItemDoubleClick with empty
        ' arguments. Handlers read the item through SelectedViewNodes.
        Me.OnItemDoubleClick(EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnCurrentCellStartEditing(ByVal e As System.ComponentModel.CancelEventArgs)
        MyBase.OnCurrentCellStartEditing(e)

        ' Editing is refused by default and is allowed only after the second click on the same
        ' cell, and only if no ItemBeforeEdit handler sets Cancel.
        Dim lCancel As Boolean = True

        If Me.mEditAllowed Then
            ' The view is resolved from the current cell's Tag and passed to the handlers. It is
            ' Nothing for a cell without a view.
            Dim lView As QDbViewCell = Me.FromTag(Me.CurrentCellInfo.CellView.StyleInfo)

            Me.mItemEditEventArgs.Init(True, lView)
            Me.OnItemBeforeEdit(Me.mItemEditEventArgs)

            lCancel = Me.mItemEditEventArgs.Cancel
        End If

        e.Cancel = lCancel
    End Sub

    Protected Overrides Sub OnDrawCurrentCellBorder(ByVal e As Syncfusion.Windows.Forms.Grid.GridDrawCurrentCellBorderEventArgs)
        MyBase.OnDrawCurrentCellBorder(e)

        ' Where editing is not allowed, the current cell is shown as a translucent blue fill
        ' (alpha 64) instead of the grid's edit border, and Cancel suppresses the default border.
        If Not Me.mEditAllowed Then
            Dim lBrush As New SolidBrush(Color.FromArgb(64, Color.Blue))

            e.Graphics.FillRectangle(lBrush, e.Bounds)

            lBrush.Dispose()
            e.Cancel = True
        End If
    End Sub

    Protected Overrides Sub OnGridControlMouseDown(ByVal e As Syncfusion.Windows.Forms.CancelMouseEventArgs)
        MyBase.OnGridControlMouseDown(e)
        ' A right click moves the current cell to the clicked cell before the context menu opens.
        ' A click outside the cells, where the row or column is negative or past the grid size,
        ' uses cell (1,1).
        If e.MouseEventArgs.Button = Windows.Forms.MouseButtons.Right Then
            Dim lColumn, lRow As Integer
            Dim lpoint As Point = New Point(CType(e.MouseEventArgs.X, Integer), CType(e.MouseEventArgs.Y, Integer))
            Dim lCellView As Syncfusion.Windows.Forms.Grid.GridStyleInfo
            Me.PointToRowCol(lpoint, lRow, lColumn)
            lCellView = Me.Item(lRow, lColumn)
            Dim lrowExtistsInGrid As Boolean = If(lRow < 0 OrElse lColumn < 0 OrElse lRow > Me.RowCount OrElse lColumn > Me.ColCount, False, True)
            If Not lrowExtistsInGrid Then
                lRow = 1
                lColumn = 1
            End If

            Me.CurrentCell.MoveTo(lRow, lColumn, Syncfusion.Windows.Forms.Grid.GridSetCurrentCellOptions.BeginEndUpdate, False)
            ' A right click inside the current selection keeps a multi-cell selection and raises
            ' ItemSelectionChanged. A click outside it replaces the selection with the clicked
            ' cell.
            If Not (Me.Selections.Ranges.AnyRangeIntersects(Me.CurrentCell.RangeInfo)) Then
                Me.Selections.Clear()
                Me.Selections.Add(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Cell(lRow, lColumn))
            Else
                Me.OnItemSelectionChanged(EventArgs.Empty)
            End If
        End If
    End Sub

    Protected Overrides Sub OnGridControlMouseUp(ByVal e As Syncfusion.Windows.Forms.CancelMouseEventArgs)
        MyBase.OnGridControlMouseUp(e)

        Dim lColumn, lRow As Integer
        Dim lpoint As Point = New Point(CType(e.MouseEventArgs.X, Integer), CType(e.MouseEventArgs.Y, Integer))
        Dim lCellView As Syncfusion.Windows.Forms.Grid.GridStyleInfo
        Me.PointToRowCol(lpoint, lRow, lColumn)
        lCellView = Me.Item(lRow, lColumn)

        ' Editing is allowed only when a left release lands on the same cell as the previous
        ' release, on a non-empty TextBox cell in a grid that is not read-only. Example: releasing
        ' on (3,2) twice gives True the second time; releasing on (3,2) and then on (3,3) gives
        ' False.
        Me.mEditAllowed = _
            Not (lRow < 0 OrElse lColumn < 0 OrElse _
                e.MouseEventArgs.Button <> Windows.Forms.MouseButtons.Left OrElse _
                lRow <> Me.mLastClickedRow OrElse lColumn <> Me.mLastClickedCol OrElse _
                Me.ReadOnly OrElse lCellView.Text = "" OrElse lCellView.CellType <> "TextBox")

        ' The position is stored on every release, whatever the button, so a right click between
        ' two left clicks breaks the pair.
        mLastClickedCol = lColumn
        mLastClickedRow = lRow
    End Sub

    Protected Overrides Sub OnCurrentCellEditingComplete(ByVal e As System.EventArgs)
        ' The view is fetched before the base call, and the flag is cleared so that the same cell
        ' needs two clicks again before the next edit.
        Dim lView As QDbViewCell = Me.FromTag(Me.CurrentCellInfo.CellView.StyleInfo)

        Me.mEditAllowed = False
        MyBase.OnCurrentCellEditingComplete(e)

        ' The edited text is copied back into the view cell before ItemAfterEdit is raised, so
        ' handlers see the new text on the model.
        lView.Text = Me.CurrentCellInfo.CellView.StyleInfo.Text
        Me.mItemEditEventArgs.Init(lView)
        Me.OnItemAfterEdit(Me.mItemEditEventArgs)
    End Sub

    Protected Overrides Sub OnCurrentCellControlLostFocus(ByVal e As System.Windows.Forms.ControlEventArgs)
        ' When the editing control loses focus, editing is withdrawn; the base handler is not
        ' called here.
        Me.mEditAllowed = False
    End Sub

    Protected Overrides Sub OnCurrentCellControlKeyMessage(ByVal e As Syncfusion.Windows.Forms.Grid.GridCurrentCellControlKeyMessageEventArgs)
        ' The row is captured before the base call so that the row being edited is resized even if
        ' the key moves the current cell.
        Dim lRow As Integer = Me.CurrentCell.RowIndex
        MyBase.OnCurrentCellControlKeyMessage(e)
        Me.RowHeights.ResizeToFit(Syncfusion.Windows.Forms.Grid.GridRangeInfo.Row(lRow))

    End Sub

    Protected Overrides Sub OnCurrentCellActivated(ByVal e As System.EventArgs)
        MyBase.OnCurrentCellActivated(e)
        Me.mCellActivated = True
    End Sub

    Protected Overrides Sub OnSelectionChanged(ByVal e As Syncfusion.Windows.Forms.Grid.GridSelectionChangedEventArgs)
        Dim lRangeTmp As Syncfusion.Windows.Forms.Grid.GridRangeInfo = e.Range

        MyBase.OnSelectionChanged(e)

        ' Selection changes made by code through the Selections collection (reason SelectControl)
        ' are ignored. Only other changes clear the activation flag and raise
        ' ItemSelectionChanged.
        If e.Reason = Syncfusion.Windows.Forms.Grid.GridSelectionReason.SelectControl Then
            'ignore
        Else
            Me.mCellActivated = False

            If lRangeTmp.Top = 0 AndAlso lRangeTmp.Left = 0 AndAlso _
                lRangeTmp.Width = 1 AndAlso lRangeTmp.Height = 1 Then

                lRangeTmp = Me.CurrentCell.RangeInfo
            End If

            ' No event is raised when the change leaves the selection empty.
            If Me.Selections.Count > 0 Then
                Me.OnItemSelectionChanged(EventArgs.Empty)
            End If
        End If
    End Sub
    Protected Overrides Sub OnCellClick(ByVal e As Syncfusion.Windows.Forms.Grid.GridCellClickEventArgs)
        Dim style As Syncfusion.Windows.Forms.Grid.GridStyleInfo = Nothing
        Dim currentCellModelObject As QDbViewCell = Nothing
        Dim clickedCellModelObject As QDbViewCell = Nothing
        ' The comparison is with the whole ModifierKeys value, so only Ctrl alone or Shift alone
        ' triggers the check; Ctrl+Shift does not.
        If ModifierKeys = Keys.Control OrElse ModifierKeys = Keys.Shift Then
            If Me.Selections.Count > 0 Then
                currentCellModelObject = CType(Me.SelectedViewNodes(False)(0), QDbViewCell)
                style = Me.Item(e.RowIndex, e.ColIndex)
                If TypeOf style.Tag Is QDbViewCell Then
                    clickedCellModelObject = CType(style.Tag, QDbViewCell)
                    If Not clickedCellModelObject Is Nothing Then
                        ' The click is cancelled when the first selected view's model refuses to
                        ' share a multi-selection with the clicked cell's model.
                        e.Cancel = Not currentCellModelObject.ModelObject.IsMultiSelectAllowed(clickedCellModelObject.ModelObject, QDeAreaType.Nil)
                    End If
                End If
            End If
        End If
        MyBase.OnCellClick(e)
        ' Runs after the base click so that the selection can be repaired once the current cell
        ' has been activated.
        UpdateSelection()
    End Sub
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        UpdateSelection()
    End Sub


    ''' <summary>
    ''' workaround for no notification when currentcell is changed with 
    ''' GridControl.CurrentCell.MoveTo(rowidx, colidx)...
    ''' </summary>
    Private Sub UpdateSelection()
        ' Runs only if the current cell was activated without a selection change after it. If the
        ' first selected range does not contain the current cell, the selection is cleared, and an
        ' empty selection then gets the current cell.
        If Me.mCellActivated Then
            Me.mCellActivated = False
            If Me.Selections.Count > 0 AndAlso Not Me.Selections.Ranges(0).IntersectsWith(Me.CurrentCell.RangeInfo) Then
                Me.Selections.Clear(False)
            End If
            If Me.Selections.Count = 0 Then
                Me.Selections.Add(Me.CurrentCell.RangeInfo)
            End If

        End If
    End Sub

    Private Sub ClipboardCanCutCopyPasteHandler(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.GridCutPasteEventArgs) _
        Handles MyBase.ClipboardCanCopy, MyBase.ClipboardCanCut, MyBase.ClipboardCanPaste
        ' Reporting the event as handled with a False result turns off clipboard cut, copy and
        ' paste for the grid.
        e.Handled = True
        e.Result = False
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)

        ' Only grids with ShowSelectionInView notify the view manager. Every grid then raises
        ' ItemSelectionChanged on focus, so listeners move to this grid's selection.
        If Me.ShowSelectionInView Then
            QDbViewManager.OnUpdateHideSelection()
        End If

        Me.OnItemSelectionChanged(e)
    End Sub

    Private Sub UpdateHideSelectionHandler()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Removes the handler added in OnNew. Without this, the shared event would keep a
            ' reference to the disposed grid.
            RemoveHandler QDbViewManager.UpdateHideSelection, AddressOf UpdateHideSelectionHandler
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Bounds of the cell being drawn, saved by OnDrawCell. OnDrawCellDisplayText uses them because
    ''' its event gives only the text rectangle.
    ''' </summary>
    Private mCellBounds As Rectangle

    Protected Overrides Sub OnDrawCellDisplayText(ByVal e As Syncfusion.Windows.Forms.Grid.GridDrawCellDisplayTextEventArgs)
        MyBase.OnDrawCellDisplayText(e)

        Dim lCell As QDbViewCell = Me.FromTag(e.Style)

        ' The line starts at the text's left edge and spans the cell's full height. Its width is
        ' the smaller of the text width and the cell width, so it never goes past the cell.
        Dim lRect As Rectangle = New Rectangle(e.TextRectangle.Left, Me.mCellBounds.Y, Math.Min(e.TextRectangle.Width, Me.mCellBounds.Width), Me.mCellBounds.Height)
        Dim lMessageType As QDeMessageType = Nothing

        ' A cell with no view or no message counts as Success. The message line is drawn only for
        ' message types whose value is above zero.
        If lCell Is Nothing OrElse lCell.Message Is Nothing Then
            lMessageType = QDeMessageType.Success
        Else
            lMessageType = lCell.Message.MessageType
        End If
        If lMessageType > 0 Then
            QDgGraphics.DrawMessageLine(e.Graphics, lMessageType, lRect, e.DisplayText, e.Style.Font.GdipFont, e.Style.VerticalAlignment)
        End If
    End Sub

    Protected Overrides Sub OnDrawCell(ByVal e As Syncfusion.Windows.Forms.Grid.GridDrawCellEventArgs)
        ' The bounds are saved before the base drawing, so OnDrawCellDisplayText, which runs
        ' later, sees the cell currently being drawn.
        mCellBounds = e.Bounds
        MyBase.OnDrawCell(e)
    End Sub

    Protected Overrides Sub OnSelectionChanging(ByVal e As Syncfusion.Windows.Forms.Grid.GridSelectionChangingEventArgs)
        Dim clickedStyleInfo As Syncfusion.Windows.Forms.Grid.GridStyleInfo = Nothing
        Dim autoadjustedColIndex As Integer
        Dim clickedCellModelObject As QDbViewCell = Nothing
        Dim currentCellModelObject As QDbViewCell = Nothing

        ' Same check as in OnCellClick, but made before the selection grows. Ctrl or Shift alone
        ' must be held and something must already be selected.
        If ModifierKeys = Keys.Control OrElse ModifierKeys = Keys.Shift Then
            If Me.Selections.Count > 0 Then
                currentCellModelObject = CType(Me.SelectedViewNodes(False)(0), QDbViewCell)
                Dim rowIndex As Integer
                If e.Range.GetFirstCell(rowIndex, autoadjustedColIndex) Then
                    ' When the keyboard extends a selection whose first cell is still the selected
                    ' view's cell, the target is the neighbour in the direction of the last arrow
                    ' key. Example: Shift+Right at (3,2) checks cell (3,3).
                    If e.Reason = Syncfusion.Windows.Forms.Grid.GridSelectionReason.KeyboardSelection AndAlso rowIndex = currentCellModelObject.RowGrid AndAlso autoadjustedColIndex = currentCellModelObject.ColumnGrid Then
                        Select Case mLastKeyPressed
                            Case Keys.Left
                                If autoadjustedColIndex < 1 Then
                                    'no action left
                                Else
                                    clickedStyleInfo = Me.Item(rowIndex, autoadjustedColIndex - 1)
                                End If
                            Case Keys.Right
                                If autoadjustedColIndex < 1 Then
                                    'no action right
                                Else
                                    clickedStyleInfo = Me.Item(rowIndex, autoadjustedColIndex + 1)
                                End If
                            Case Keys.Up
                                If rowIndex < 1 Then
                                    'no action up
                                Else
                                    clickedStyleInfo = Me.Item(rowIndex - 1, autoadjustedColIndex)
                                End If
                            Case Keys.Down
                                If rowIndex < 1 Then
                                    'no action down
                                Else
                                    clickedStyleInfo = Me.Item(rowIndex + 1, autoadjustedColIndex)
                                End If
                            Case Else
                                'do nothing  ..
                        End Select

                    Else
                        ' For mouse selection, or when the range no longer starts at the selected
                        ' cell, the range's first cell is checked.
                        clickedStyleInfo = Me.Item(rowIndex, autoadjustedColIndex)
                    End If
                    'check whether it is multiselection possible
                    If Not clickedStyleInfo Is Nothing AndAlso TypeOf clickedStyleInfo.Tag Is QDbViewCell Then
                        clickedCellModelObject = CType(clickedStyleInfo.Tag, QDbViewCell)
                        If Not clickedCellModelObject Is Nothing Then
                            e.Cancel = Not currentCellModelObject.ModelObject.IsMultiSelectAllowed(clickedCellModelObject.ModelObject, QDeAreaType.Nil)
                        End If
                    Else
                        ' With Ctrl or Shift held, a target without a view cell in its Tag, or no
                        ' target at all (another key), always cancels the selection change.
                        e.Cancel = True
                    End If
                End If
            End If
        End If
        MyBase.OnSelectionChanging(e)
    End Sub
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Saved before the base handler, which may start the selection change that
        ' OnSelectionChanging checks against this key.
        mLastKeyPressed = e.KeyCode
        MyBase.OnKeyDown(e)
    End Sub

#End Region


End Class

#End Region
