' Shows an item's context menu entries in an editable DataGrid and writes the edited rows back.
' SetSettings must run first: it reads the CCONTEXT_MENU_* lists from a BExParameter, turns stored
' enum names into display texts, and binds the resulting DataTable to DataGrid1. The add, delete,
' up and down buttons then change that same table in place. ApplySettings walks its rows in grid
' order, turns the display texts back into enum names and adds them to a BExParameter. The bound
' DataTable is the only state these methods share.
Option Explicit On 

Imports dramevel.bi.et.analyzer.api

#Region "Context Menu item display"
''' <summary> 
''' View Element for Context Menu item display
''' </summary>
Partial Public Class BExCustomContextMenuDisplay

    ''' <summary>
    ''' InitializeComponent has to run here so that DataGrid1 and the buttons exist before
    ''' SetSettings or any click handler touches them.
    ''' </summary>
    Friend Sub New()

        MyBase.New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds the column styles and a five-column table, fills one row per stored menu entry, then
    ''' binds the table to the grid, which the later handlers read back through DataSource.
    ''' </summary>
    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As BExParameter)

        Dim dt As New Data.DataTable
        Dim lbl As String = ""
        Dim cellType As String = ""
        Dim cellTypeName As String = ""
        Dim visibility As String = ""
        Dim visibilityName As String
        Dim posName As String = ""
        Dim posId As String = ""
        Dim columnStyleTable As New DataGridTableStyle
        Dim cbColumnStyleVis As DataGridComboBoxColumnStyle
        Dim lblColumnStyle As New DataGridTextBoxColumn
        Dim funColumnStyle As New DataGridTextBoxColumn
        Dim cbColumnStylePos As DataGridComboBoxColumnStyle
        Dim cbColumnStyleCellType As DataGridComboBoxColumnStyle
        Dim dtVisibility As New Data.DataTable
        Dim dtPosition As New Data.DataTable
        Dim dtCellType As New Data.DataTable
        Dim grid As Boolean

        ' This compares the exact runtime type, so a type derived from BExItemGrid would get the
        ' non-grid layout.
        If iItem.GetType() Is GetType(BExItemGrid) Then
            grid = True
        Else
            grid = False
        End If

        ' The combo lookup tables hold display texts, so grid cells store those texts and not enum
        ' names; ApplySettings translates them back.
        dtVisibility.Columns.Add("Combo")
        dtVisibility.Rows.Add(New Object() {BExAddInTexts.Always})
        dtVisibility.Rows.Add(New Object() {BExAddInTexts.Never})

        dtPosition.Columns.Add("Combo")
        dtPosition.Rows.Add(New Object() {BExAddInTexts.Top})
        dtPosition.Rows.Add(New Object() {BExAddInTexts.Bottom})

        dtCellType.Columns.Add("Combo")
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_Attribute})
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_Caption})
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_Characteristic})
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_Data})
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_Error})
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_Form})
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_Structure})
        dtCellType.Rows.Add(New Object() {BExAddInTexts.CellType_All})

        ' Each MappingName must equal a column name added to dt below, or that column is shown
        ' without this style.
        cbColumnStyleVis = New DataGridComboBoxColumnStyle(dtVisibility, 0, 0, True)
        cbColumnStyleVis.MappingName = "Visibility"
        cbColumnStyleVis.HeaderText = "Visibility"
        lblColumnStyle.MappingName = "Label"
        lblColumnStyle.HeaderText = "Label"
        funColumnStyle.MappingName = "Function"
        funColumnStyle.HeaderText = "Function"
        cbColumnStylePos = New DataGridComboBoxColumnStyle(dtPosition, 0, 0, True)
        cbColumnStylePos.MappingName = "Position"
        cbColumnStylePos.HeaderText = "Position"
        cbColumnStyleCellType = New DataGridComboBoxColumnStyle(dtCellType, 0, 0, True)
        cbColumnStyleCellType.MappingName = "CellType"
        cbColumnStyleCellType.HeaderText = "Cell type"

        ' The order in which styles are added gives the displayed column order. Sorting is off, so
        ' the grid order stays the table order, which Up, Down and ApplySettings rely on.
        columnStyleTable.GridColumnStyles.Add(lblColumnStyle)
        columnStyleTable.GridColumnStyles.Add(cbColumnStyleVis)
        columnStyleTable.GridColumnStyles.Add(funColumnStyle)
        columnStyleTable.GridColumnStyles.Add(cbColumnStylePos)
        columnStyleTable.GridColumnStyles.Add(cbColumnStyleCellType)
        columnStyleTable.AllowSorting = False
        ' For items that are not grids, the cell type column gets width 0 and is hidden. Its
        ' values are still loaded and written back.
        If grid Then
            lblColumnStyle.Width = 90
            cbColumnStyleVis.Width = 60
            funColumnStyle.Width = 90
            cbColumnStylePos.Width = 60
            cbColumnStyleCellType.Width = 60
        Else
            lblColumnStyle.Width = 100
            cbColumnStyleVis.Width = 80
            funColumnStyle.Width = 100
            cbColumnStylePos.Width = 80
            cbColumnStyleCellType.Width = 0
        End If
        DataGrid1.TableStyles.Add(columnStyleTable)

        DataGrid1.PreferredRowHeight = 10
        DataGrid1.RowHeaderWidth = 10

        dt.Columns.Add("Label")
        dt.Columns.Add("Visibility")
        dt.Columns.Add("Function")
        dt.Columns.Add("Position")
        dt.Columns.Add("CellType")

        ' The keys of the item list drive the loop; each key then fetches the other five
        ' parameters stored under the same key.
        Dim list As System.Collections.IDictionary = iParameter.ItemList("CCONTEXT_MENU_ITEM")
        For Each key As Integer In list.Keys
            Dim id As String = iParameter.Item("CCONTEXT_MENU_KEY", key)
            lbl = iParameter.Item("CCONTEXT_MENU_ITEM", key)
            visibility = iParameter.Item("CCONTEXT_MENU_VISIBILITY", key)
            posId = iParameter.Item("CCONTEXT_MENU_POSITION", key)
            cellType = iParameter.Item("CCONTEXT_MENU_CELLTYPE", key)
            Dim func As String = iParameter.Item("CCONTEXT_MENU_FUNCTION", key)

            ' Maps a stored enum name to its display text, so the stored value "Data" shows as
            ' CellType_Data. If no name matches, cellTypeName keeps the previous row's value, or
            ' empty for the first row.
            If cellType = BExItemContextMenu.CellType.All.ToString Then
                cellTypeName = BExAddInTexts.CellType_All
            ElseIf cellType = BExItemContextMenu.CellType.Attribute.ToString Then
                cellTypeName = BExAddInTexts.CellType_Attribute
            ElseIf cellType = BExItemContextMenu.CellType.Caption.ToString Then
                cellTypeName = BExAddInTexts.CellType_Caption
            ElseIf cellType = BExItemContextMenu.CellType.Characteristic.ToString Then
                cellTypeName = BExAddInTexts.CellType_Characteristic
            ElseIf cellType = BExItemContextMenu.CellType.Data.ToString Then
                cellTypeName = BExAddInTexts.CellType_Data
            ElseIf cellType = BExItemContextMenu.CellType.Error.ToString Then
                cellTypeName = BExAddInTexts.CellType_Error
            ElseIf cellType = BExItemContextMenu.CellType.Form.ToString Then
                cellTypeName = BExAddInTexts.CellType_Form
            ElseIf cellType = BExItemContextMenu.CellType.Structure.ToString Then
                cellTypeName = BExAddInTexts.CellType_Structure
            End If

            ' Visibility and position are translated the same way, and their names likewise carry
            ' over from the previous row when nothing matches.
            If visibility = BExMenuItem.BExVisibility.Always.ToString Then
                visibilityName = BExAddInTexts.Always
            ElseIf visibility = BExMenuItem.BExVisibility.Never.ToString Then
                visibilityName = BExAddInTexts.Never
            End If

            If posId = BExItemContextMenu.Position.Bottom.ToString Then
                posName = BExAddInTexts.Bottom
            ElseIf posId = BExItemContextMenu.Position.Top.ToString Then
                posName = BExAddInTexts.Top
            End If
            ' The value order must match the column order added to dt above.
            dt.Rows.Add(New Object() {lbl, visibilityName, func, posName, cellTypeName})
        Next

        '-- set the data view
        Dim dv As Data.DataView = dt.DefaultView
        ' A grid bound to a DataTable shows its DefaultView. These flags switch off the grid's own
        ' new-row line and row deletion, so rows change only through the buttons.
        dv.AllowNew = False
        dv.AllowDelete = False

        '-- bind the datagrid control to the data table
        DataGrid1.DataSource = dt

        DataGrid1.CaptionVisible = False

    End Sub

    '*****************************************************************************************************
    '-----------------------
    Friend Sub ApplySettings(ByVal iParameter As BExParameter)
        '-----------------------

        Dim rowCount As Integer = 0
        ' Relies on SetSettings having bound a DataTable; before that the DataSource is not this
        ' table.
        Dim dt As Data.DataTable = DirectCast(DataGrid1.DataSource, DataTable)
        ' These are declared outside the loop, so a cell text that matches no known text leaves
        ' the previous row's value in place.
        Dim pos As BExItemContextMenu.Position
        Dim button As BExItemContextMenu.CellType
        For Each dtr As DataRow In dt.Rows
            Dim visibility As BExMenuItem.BExVisibility
            Dim i As String = CStr(dtr("Visibility"))
            ' Reverses the translation done in SetSettings, turning display texts back into enum
            ' values whose names are stored.
            If i = BExAddInTexts.Always Then
                visibility = BExMenuItem.BExVisibility.Always
            ElseIf i = BExAddInTexts.Never Then
                visibility = BExMenuItem.BExVisibility.Never
            End If

            Dim p As String = CStr(dtr("Position"))
            If p = BExAddInTexts.Top Then
                pos = BExItemContextMenu.Position.Top
            ElseIf p = BExAddInTexts.Bottom Then
                pos = BExItemContextMenu.Position.Bottom
            End If

            Dim cellType As String = CStr(dtr("CellType"))
            If cellType = BExAddInTexts.CellType_All Then
                button = BExItemContextMenu.CellType.All
            ElseIf cellType = BExAddInTexts.CellType_Attribute Then
                button = BExItemContextMenu.CellType.Attribute
            ElseIf cellType = BExAddInTexts.CellType_Caption Then
                button = BExItemContextMenu.CellType.Caption
            ElseIf cellType = BExAddInTexts.CellType_Characteristic Then
                button = BExItemContextMenu.CellType.Characteristic
            ElseIf cellType = BExAddInTexts.CellType_Data Then
                button = BExItemContextMenu.CellType.Data
            ElseIf cellType = BExAddInTexts.CellType_Error Then
                button = BExItemContextMenu.CellType.Error
            ElseIf cellType = BExAddInTexts.CellType_Form Then
                button = BExItemContextMenu.CellType.Form
            ElseIf cellType = BExAddInTexts.CellType_Structure Then
                button = BExItemContextMenu.CellType.Structure
            End If

            Dim lb As String = CStr(dtr("Label"))
            Dim fun As String = CStr(dtr("Function"))
            ' The key is taken before the increment and the parameter index after it. The first
            ' row is written at index 1 with key "0", and the third at index 3 with key "2". Rows
            ' are numbered in their current grid order, so moves made with Up and Down change the
            ' numbering.
            Dim id As String = CStr(rowCount)
            rowCount = rowCount + 1
            iParameter.Add("CCONTEXT_MENU_VISIBILITY", rowCount, visibility.ToString())
            iParameter.Add("CCONTEXT_MENU_POSITION", rowCount, pos.ToString())
            iParameter.Add("CCONTEXT_MENU_CELLTYPE", rowCount, button.ToString())
            iParameter.Add("CCONTEXT_MENU_ITEM", rowCount, lb)
            iParameter.Add("CCONTEXT_MENU_FUNCTION", rowCount, fun)
            iParameter.Add("CCONTEXT_MENU_KEY", rowCount, id)
        Next
    End Sub

    '-----------------------
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        '-----------------------
        Dim dt As Data.DataTable = DirectCast(DataGrid1.DataSource, DataTable)
        ' CurrentRowIndex is -1 when no row is current, and that case does nothing.
        Dim currentitem As Integer = DataGrid1.CurrentRowIndex
        If currentitem >= 0 Then
            dt.Rows.RemoveAt(currentitem)
            ' Commits the pending row states, and assigning the same table again as DataSource
            ' makes the grid redraw from it.
            dt.AcceptChanges()
            DataGrid1.DataSource = dt
        End If
    End Sub

    ''' <summary>
    ''' Used only to name new rows Item0, Item1 and so on. It starts at 0 for each form instance and
    ''' is not decreased on delete, so a name is not reused within one instance, though it can equal
    ''' a label loaded from settings.
    ''' </summary>
    Private mCounter As Integer

    '-----------------------
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        ' -----------------------
        Dim dt As Data.DataTable = DirectCast(DataGrid1.DataSource, Data.DataTable)
        Dim pos As String = BExAddInTexts.Bottom
        Dim visibility As String = BExAddInTexts.Always

        Dim dtr As DataRow
        Dim lbl As String = "Item" & CStr(mCounter)
        mCounter += 1

        dtr = dt.NewRow()
        ' A new row starts with these defaults: always visible, an empty function, placed at the
        ' bottom, and the cell type text "All".
        dtr.ItemArray = New Object() {lbl, visibility, "", pos, "All"}
        dt.Rows.Add(dtr)
        dt.AcceptChanges()
        DataGrid1.DataSource = dt
    End Sub

    '-----------------------
    Private Sub cmdUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        '-----------------------
        Dim dt As Data.DataTable = DirectCast(DataGrid1.DataSource, DataTable)
        Dim currentitem As Integer = DataGrid1.CurrentRowIndex
        ' Row 0 cannot move up. For row 2, its values are copied, the row is removed and the copy
        ' is inserted at 1, which swaps it with the row above.
        If currentitem >= 1 Then
            Dim currentRow As DataRow = dt.NewRow
            ' The values are copied into a fresh row before RemoveAt, which takes the original row
            ' out of the table.
            currentRow.ItemArray = dt.Rows(currentitem).ItemArray
            dt.Rows.RemoveAt(currentitem)
            dt.Rows.InsertAt(currentRow, currentitem - 1)
            dt.AcceptChanges()
            DataGrid1.DataSource = dt
        End If
    End Sub

    '-----------------------
    Private Sub cmdDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDown.Click
        '-----------------------
        Dim dt As Data.DataTable = DirectCast(DataGrid1.DataSource, DataTable)
        Dim currentitem As Integer = DataGrid1.CurrentRowIndex
        ' The last row cannot move down. Otherwise the row trades places with the one below it,
        ' using the same copy, remove and insert steps as cmdUp.
        If currentitem < dt.Rows.Count - 1 Then
            Dim currentRow As DataRow = dt.NewRow
            currentRow.ItemArray = dt.Rows(currentitem).ItemArray
            dt.Rows.RemoveAt(currentitem)
            dt.Rows.InsertAt(currentRow, currentitem + 1)
            dt.AcceptChanges()
            DataGrid1.DataSource = dt
        End If
    End Sub
End Class

#End Region
