' Event handling for a dialog that edits a query's layout and display options. Three list boxes
' (columns, rows, slicer) are each bound to a DataTable whose "Name" column holds a dimension's
' InfoObject key, and every handler turns that key back into a dimension through
' pDataProvider.Request.Dimensions. Buttons and drag and drop reorder rows within a table or move
' them between tables. A context menu and double clicks open property dialogs or filter selectors.
' Combo-box handlers enable dependent controls, refresh tooltips and rebuild the translation list.
' Initialize raises pInitializeActive while it fills the controls so the currency handler stays
' idle, pDragStart links MouseDown to MouseMove, and pListOfMenuItems records menu items so their
' handlers can be detached on dispose.
Partial Friend NotInheritable Class BExHWindQueryProperties
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region
#Region "Drag and Drop Members"
#End Region
#Region "Navigation Menu"
#End Region
#Region "declarations for caption setting"
#End Region

#Region "Drag N Drop Members"
    ''' <summary>
    ''' The view flags stop bound controls from adding, editing or deleting rows, so rows change
    ''' only through the handlers below. Column order matters: "Text" is first and "Name" second,
    ''' and the Rows.Add calls in MoveDimensionHorizontal and ListDragTarget_DragDrop pass {Text,
    ''' InfoObject} positionally.
    ''' </summary>
    Private Sub BuildDataTable(ByVal iDataTable As DataTable)
        With iDataTable.DefaultView
            .AllowDelete = False
            .AllowEdit = False
            .AllowNew = False
        End With
        iDataTable.Columns.Add("Text")
        iDataTable.Columns.Add("Name")
    End Sub

    ''' <summary>
    ''' The "Text" column is 200 wide and the "Name" column is 0 wide, so only the caption is meant
    ''' to be visible.
    ''' </summary>
    Private Sub BuildDataGrid(ByVal iListBox As ListBox)
        Dim lTableStyle As New DataGridTableStyle
        Dim lColumnTextDescription As DataGridTextBoxColumn

        lColumnTextDescription = New DataGridTextBoxColumn
        With lColumnTextDescription
            .MappingName = "Text"
            .HeaderText = BExAddInTexts.Text
            .Width = 200
        End With
        lTableStyle.GridColumnStyles.Add(lColumnTextDescription)

        lColumnTextDescription = New DataGridTextBoxColumn
        With lColumnTextDescription
            .MappingName = "Name"
            .HeaderText = BExAddInTexts.Name
            .Width = 0
        End With
        ' With ValueMember set to "Name", SelectedValue yields the InfoObject key, which each
        ' move, menu and drag handler passes to Request.Dimensions.
        iListBox.DisplayMember = "Text"
        iListBox.ValueMember = "Name"
        lTableStyle.GridColumnStyles.Add(lColumnTextDescription)
    End Sub


#End Region

#Region "list button functionality"
    ''' <summary>
    ''' Moves between the two axes pass False, so no aggregation check is made.
    ''' </summary>
    Private Sub btnMoveColToRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveColToRow.Click
        'move dimension from column to row axis
        MoveDimensionHorizontal(lbxColumns, lbxRows, False)
    End Sub

    Private Sub btnMoveDownColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDownColumns.Click
        'move dimension down in column axis
        MoveDimensionDown(lbxColumns)
    End Sub

    Private Sub btnMoveDownTotalColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDownTotalColumns.Click
        'move dimension down to the end position in column axis
        MoveDimensionDownTotal(lbxColumns)
    End Sub

    Private Sub btnMoveDownRows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDownRows.Click
        'move dimension down in row axis
        MoveDimensionDown(lbxRows)
    End Sub

    Private Sub btnMoveDownTotalRows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDownTotalRows.Click
        'move dimension down to the end position in row axis
        MoveDimensionDownTotal(lbxRows)
    End Sub

    Private Sub btnMoveDownSlicer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDownSlicer.Click
        'move dimension down in slicer
        MoveDimensionDown(lbxSlicer)
    End Sub

    Private Sub btnMoveDownTotalSlicer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveDownTotalSlicer.Click
        'move dimension down to the end position in slicer
        MoveDimensionDownTotal(lbxSlicer)
    End Sub

    Private Sub btnMoveRowToCol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveRowToCol.Click
        'move dimension from row to column axis
        MoveDimensionHorizontal(lbxRows, lbxColumns, False)
    End Sub

    ''' <summary>
    ''' Only the move into the slicer passes True, so MoveDimensionHorizontal refuses dimensions
    ''' whose AggregationAllowed is False.
    ''' </summary>
    Private Sub btnMoveRowToSlicer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveRowToSlicer.Click
        'move dimension from row axis to slicer
        MoveDimensionHorizontal(lbxRows, lbxSlicer, True)
    End Sub

    Private Sub btnMoveSlicerToRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveSlicerToRow.Click
        'move dimension from slicer to row axis
        MoveDimensionHorizontal(lbxSlicer, lbxRows, False)
    End Sub

    Private Sub btnMoveUpColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUpColumns.Click
        'move dimension up in column axis
        MoveDimensionUp(lbxColumns)
    End Sub

    Private Sub btnMoveTopColumns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUpTotalColumns.Click
        'move dimension up to the top in column axis
        MoveDimensionUpTotal(lbxColumns)
    End Sub

    Private Sub btnMoveUpRows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUpRows.Click
        'move dimension up in row axis
        MoveDimensionUp(lbxRows)
    End Sub

    Private Sub btnMoveUpTotalRows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUpTotalRows.Click
        'move dimension up to the top in row axis
        MoveDimensionUpTotal(lbxRows)
    End Sub

    Private Sub btnMoveUpSlicer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUpSlicer.Click
        'move dimension up in slicer
        MoveDimensionUp(lbxSlicer)
    End Sub

    Private Sub btnMoveUpTotalSlicer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveUpTotalSlicer.Click
        'move dimension up to the top in slicer
        MoveDimensionUpTotal(lbxSlicer)
    End Sub
#End Region


#Region "Manage Upper and Lower Case Representation"
    Private Sub btnTechnicalNames_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTechnicalNames.Click
        ' The flag is flipped first because every refresh call below reads it to decide whether
        ' technical names are shown.
        pTechnicalNames = Not (pTechnicalNames)
        SetToolTips()
        SetAccessibilityNames()
        UpdateCaptionDisplay()
        UpdateNavigationDisplay()
        UpdateUnivHierDisplay()
        ' The currency handler ignores sender and e, so it is called directly to rebuild the
        ' translation captions with or without the "[Name] " prefix; it does nothing while
        ' pInitializeActive is set.
        cmbCurrencies_SelectedIndexChanged(Nothing, Nothing)
    End Sub
#End Region
#Region "Move Dimension up and down in all tables"

    ''' <summary>
    ''' Moves the selected row one place up by removing it and inserting a rebuilt copy one position
    ''' earlier; the first row is left where it is.
    ''' </summary>
    Private Sub MoveDimensionUp(ByVal iListBox As ListBox)
        Dim lDataTable As DataTable
        Dim lDimension As api.BExDimension
        Dim lIndex As Integer
        Dim lRow As DataRow = Nothing
        lDataTable = CType(iListBox.DataSource, DataTable)

        lIndex = iListBox.SelectedIndex

        If lIndex = -1 Then Return

        ' If the lookup by SelectedValue gives Nothing, a second lookup is tried with the item's
        ' string form.
        lDimension = pDataProvider.Request.Dimensions(iListBox.SelectedValue.ToString())

        If lDimension Is Nothing Then
            lDimension = pDataProvider.Request.Dimensions(iListBox.Items(lIndex).ToString())
        End If

        ' The position is recomputed by scanning the table for the row whose "Name" equals the
        ' dimension's InfoObject, which also leaves lRow pointing at that row.
        lIndex = 0
        For Each lRow In lDataTable.Rows
            If lDimension.InfoObject = CStr(lRow.Item("Name")) Then Exit For
            lIndex += 1
        Next

        ' Example: rows A,B,C with C selected give lIndex 2; C is removed and reinserted at 1,
        ' giving A,C,B, and the selection follows it to index 1.
        If lIndex > 0 Then
            ' Key and caption are copied before Remove so the new row carries the same values.
            Dim lKey As String = lRow.Item("Name")
            Dim lText As String = lRow.Item("Text")
            lDataTable.Rows.Remove(lRow)
            lRow = lDataTable.NewRow
            lRow.Item("Name") = lKey
            lRow.Item("Text") = lText
            lDataTable.Rows.InsertAt(lRow, lIndex - 1)
            ' Committing keeps every row in the Unchanged state, so later Remove calls take rows
            ' out of the table immediately.
            lDataTable.AcceptChanges()
            iListBox.SelectedIndex = lIndex - 1
            iListBox.SelectedIndex = lIndex - 1
        End If
        iListBox.Update()
    End Sub

    ''' <summary>
    ''' Moves the selected row to the top: it is removed by its list index and a new row built from
    ''' the dimension is inserted at 0.
    ''' </summary>
    Private Sub MoveDimensionUpTotal(ByVal iListBox As ListBox)
        Dim lDataTable As DataTable
        Dim lDataRow As DataRow
        Dim lDimension As api.BExDimension
        Dim lIndex As Integer
        lDataTable = CType(iListBox.DataSource, DataTable)
        lIndex = iListBox.SelectedIndex
        If lIndex = -1 Then Return
        lDimension = pDataProvider.Request.Dimensions(iListBox.SelectedValue.ToString())
        lDataTable.Rows.RemoveAt(lIndex)
        lDataRow = lDataTable.NewRow
        lDataRow.Item("Name") = lDimension.InfoObject
        ' The caption is rebuilt from the dimension rather than copied. With technical names on,
        ' Text "Customer" and InfoObject "0CUSTOMER" become "Customer[ 0CUSTOMER]".
        If pTechnicalNames Then
            lDataRow.Item("Text") = lDimension.Text + "[ " + lDimension.InfoObject + "]"
        Else
            lDataRow.Item("Text") = lDimension.Text
        End If
        lDataTable.Rows.InsertAt(lDataRow, 0)
        lDataTable.AcceptChanges()
        iListBox.SelectedIndex = 0
        iListBox.Update()
        Return
    End Sub

    ''' <summary>
    ''' Mirror of MoveDimensionUp: it finds the row by InfoObject and moves a rebuilt copy one place
    ''' down.
    ''' </summary>
    Private Sub MoveDimensionDown(ByVal iListBox As ListBox)
        Dim lDataTable As DataTable
        Dim lDimension As api.BExDimension
        Dim lIndex As Integer
        Dim lRow As DataRow = Nothing
        lDataTable = CType(iListBox.DataSource, DataTable)

        lIndex = iListBox.SelectedIndex
        If lIndex = -1 Then Return
        lDimension = pDataProvider.Request.Dimensions(iListBox.SelectedValue.ToString())

        lIndex = 0
        For Each lRow In lDataTable.Rows
            If lDimension.InfoObject = CStr(lRow.Item("Name")) Then Exit For
            lIndex += 1
        Next

        ' The last row cannot move further down. Example: rows A,B,C with A selected give lIndex
        ' 0; A is removed and reinserted at 1, giving B,A,C.
        If lIndex < lDataTable.Rows.Count - 1 Then
            Dim lKey As String = lRow.Item("Name")
            Dim lText As String = lRow.Item("Text")
            lDataTable.Rows.Remove(lRow)
            lRow = lDataTable.NewRow
            lRow.Item("Name") = lKey
            lRow.Item("Text") = lText
            lDataTable.Rows.InsertAt(lRow, lIndex + 1)
            lDataTable.AcceptChanges()
            iListBox.SelectedIndex = lIndex + 1
            iListBox.SelectedIndex = lIndex + 1
        End If
        iListBox.Update()
        Return
    End Sub

#End Region

    ''' <summary>
    ''' Moves the selected dimension from the source table to the end of the target table. The loop
    ''' matches only the row whose index equals SelectedIndex, so at most one dimension moves per
    ''' call, and nothing happens when there is no selection.
    ''' </summary>
    Private Sub MoveDimensionHorizontal(ByVal iSourceDataGrid As ListBox, ByVal iTargetDataGrid As ListBox, Optional ByVal iCheckAggregation As Boolean = False)
        Dim lTargetDataTable As DataTable
        Dim lSourceDataTable As DataTable
        Dim lRowIndex As Integer
        Dim lDimension As api.BExDimension
        Dim lDataRow As DataRow
        Dim lDeleteDataRowsCol As ArrayList
        Dim lObj As Object

        lDeleteDataRowsCol = New ArrayList

        lTargetDataTable = CType(iTargetDataGrid.DataSource, DataTable)
        lSourceDataTable = CType(iSourceDataGrid.DataSource, DataTable)
        For lRowIndex = 0 To lSourceDataTable.Rows.Count - 1
            If iSourceDataGrid.SelectedIndex = lRowIndex Then
                lDimension = pDataProvider.Request.Dimensions(iSourceDataGrid.SelectedValue.ToString())

                ' When the check is requested and the dimension forbids aggregation, a message is
                ' shown and both tables stay unchanged.
                If Not lDimension.AggregationAllowed And iCheckAggregation Then
                    MsgBox(BExAddInTexts.AggregationForDimensionNotAllowed(lDimension.Text), MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                Else
                    ' The values are positional and follow the column order set by BuildDataTable:
                    ' Text, then InfoObject.
                    lTargetDataTable.Rows.Add(New Object() {lDimension.Text, lDimension.InfoObject})
                    ' Every source row with the same InfoObject is collected, so duplicates also
                    ' go.
                    For Each lDataRow In lSourceDataTable.Rows
                        If lDimension.InfoObject = CStr(lDataRow.Item("Name")) Then
                            lDeleteDataRowsCol.Add(lDataRow)
                        End If
                    Next
                End If
            End If
        Next
        ' Removal waits until enumeration of the source rows has finished, because deleting rows
        ' inside the For Each would change the collection being enumerated.
        For Each lObj In lDeleteDataRowsCol
            lSourceDataTable.Rows.Remove(CType(lObj, DataRow))
        Next
        lSourceDataTable.AcceptChanges()

        iSourceDataGrid.Update()
        iTargetDataGrid.Update()

    End Sub

#Region "	Move dimension in sort section"

#End Region

#Region "Move Dimension Horizontal in all tables"

#End Region



    ''' <summary>
    ''' Returns the "Name" values, the InfoObject keys, in the table's current row order, so the
    ''' list reflects any reordering made in the dialog; an empty table gives an empty list.
    ''' </summary>
    Private Function FillArrayListFromDataGrid(ByVal iDataTable As DataTable) As IEnumerable
        Dim lDataRow As DataRow
        Dim lSortList As New ArrayList

        For Each lDataRow In iDataTable.Rows
            lSortList.Add(lDataRow("Name"))
        Next
        Return lSortList
    End Function

#Region "Combobox"

    ''' <summary>
    ''' Each MouseHover handler in this file shows the combo's full current text as a tooltip, so
    ''' long entries cut off by the control's width can still be read; an empty text leaves the
    ''' tooltip as it was.
    ''' </summary>
    Private Sub cmbZeroSuppression_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmbZeroSuppression.MouseHover
        If cmbZeroSuppression.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbZeroSuppression, cmbZeroSuppression.Text)
        End If
    End Sub

    Private Sub cmbZeroSuppressionApplyTo_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmbZeroSuppressionApplyTo.MouseHover
        If cmbZeroSuppressionApplyTo.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbZeroSuppressionApplyTo, cmbZeroSuppressionApplyTo.Text)
        End If
    End Sub

    Private Sub cmbZeroSuppression_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbZeroSuppression.SelectedIndexChanged
        Try
            Dim lZeroSuppression As api.BExProperties.BExZeroSuppression

            ' A value that is not a BExZeroSuppression is ignored, and lZeroSuppression then keeps
            ' its default value for the Select below.
            Try
                lZeroSuppression = CType(cmbZeroSuppression.SelectedValue, api.BExProperties.BExZeroSuppression)
            Catch lException As InvalidCastException
            End Try

            ' The apply-to combo is enabled only for Removed_And_Suppressed and Suppressed; any
            ' other value disables it.
            Select Case lZeroSuppression
                Case api.BExProperties.BExZeroSuppression.Removed_And_Suppressed
                    cmbZeroSuppressionApplyTo.Enabled = True
                Case api.BExProperties.BExZeroSuppression.Suppressed
                    cmbZeroSuppressionApplyTo.Enabled = True
                Case Else
                    cmbZeroSuppressionApplyTo.Enabled = False
            End Select
        Catch lException As Exception
            BExXMessage.RaiseXMessage(lException)
        End Try
    End Sub

    Private Sub cmbZeroDisplay_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbZeroDisplay.SelectedIndexChanged
        ' The free-text box is usable only when the selected zero presentation is TextFromUser.
        tbxZeroPresentation.Enabled = (CInt(cmbZeroDisplay.SelectedValue) = api.BExProperties.BExZeroPresentation.TextFromUser)
    End Sub

#End Region

#Region "Navigation Context Menu"

    ''' <summary>
    ''' The menu is rebuilt on each popup for the list item under the cursor. If the cursor is over
    ''' no item, the menu is left empty.
    ''' </summary>
    Private Sub ctmNavigation_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmNavigation.Popup
        'create context menu depending on the selected item from the drop down list

        If Not (TypeOf sender Is ContextMenu) Then Return

        Dim lListBox As ListBox
        Dim lPoint1 As New Point
        Dim lItemIndex As Integer
        lListBox = CType(ctmNavigation.SourceControl, ListBox)
        ctmNavigation.MenuItems.Clear()
        lPoint1 = lListBox.PointToClient(Cursor.Position)
        lItemIndex = lListBox.IndexFromPoint(lPoint1)

        If lItemIndex = -1 Then Exit Sub
        ' The item under the cursor is selected, so the list's selection matches the dimension the
        ' menu acts on.
        lListBox.SelectedIndex = lItemIndex

        ' Items of a list bound to a DataTable are DataRowView objects, so the InfoObject key is
        ' read through the underlying row.
        Dim lDataRowView As DataRowView = CType(lListBox.Items(lItemIndex), _
    DataRowView)
        Dim lDataRow As DataRow = lDataRowView.Row

        Dim lDimension As api.BExDimension = pDataProvider.Request.Dimensions(lDataRow.Item("Name").ToString())
        Dim lMenuItem As MenuItem

        'first menu item --> create "Properties"
        lMenuItem = New DimensionMenuItem(lDimension, _
                                          DimensionMenuItem.BExCommand.Properties, _
                                          BExAddInTexts.Properties)
        ' Properties is disabled for structures, matching lbxRows_DoubleClick, which opens no
        ' dialog for them.
        If lDimension.IsStructure Then
            lMenuItem.Enabled = False
        End If
        ' Each item is recorded so BExHWindQueryProperties_Disposed can detach HandleClick from
        ' it.
        pListOfMenuItems.Add(lMenuItem)
        ctmNavigation.MenuItems.Add(lMenuItem)
        AddHandler lMenuItem.Click, AddressOf HandleClick
        'first menu item --> create "Properties" - End

        'second menu item --> generate "Select Filter..."
        lMenuItem = New DimensionMenuItem(lDimension, _
DimensionMenuItem.BExCommand.SelectFilter, BExAddInTexts.SelectFilterValue)
        ctmNavigation.MenuItems.Add(lMenuItem)
        pListOfMenuItems.Add(lMenuItem)
        AddHandler lMenuItem.Click, AddressOf HandleClick
        'second menu item --> generate "Select Filter..." - End
    End Sub

    'General event handler for MenuItems
    Private Sub HandleClick(ByVal sender As Object, _
                        ByVal e As System.EventArgs)
        ' Dispatches on the command stored in the DimensionMenuItem. The wait cursor is reset on
        ' both the normal and the exception path, and exceptions are reported through
        ' RaiseXMessage instead of propagating.
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Dim lMenuItem As DimensionMenuItem = CType(sender, _
DimensionMenuItem)
            Select Case lMenuItem.pCommand
                Case DimensionMenuItem.BExCommand.Properties
                    ' The properties dialog is modal, and it is disposed as soon as it closes.
                    Dim lDimensionPropertiesForm As Form = New BExHWindCharacteristicProperties(lMenuItem.pDimension)
                    lDimensionPropertiesForm.ShowDialog()
                    lDimensionPropertiesForm.Dispose()
                Case DimensionMenuItem.BExCommand.SelectFilter
                    lMenuItem.pDimension.Filters.InvokeSelector()
            End Select
            Me.Cursor = Cursors.Default
        Catch lException As Exception
            Me.Cursor = Cursors.Default
            BExXMessage.RaiseXMessage(lException)
        End Try
    End Sub

#End Region
#Region "Drag N Drop Functionality"
    Private Sub ListDragSource_MouseDown(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbxColumns.MouseDown, lbxRows.MouseDown, lbxSlicer.MouseDown
        ' A single click arms pDragStart so the next MouseMove can begin a drag. A press with
        ' Clicks above 1 goes to lbxRows_DoubleClick; that method has no Handles clause, so this
        ' forwarding is how it runs, for all three lists.
        If (e.Clicks = 1) Then
            pDragStart = True
        Else
            ' If user clicked more than once the list box item is double click
            lbxRows_DoubleClick(sender, e)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Opens the modal properties dialog for the selected dimension; no dialog opens when nothing
    ''' is selected or the dimension is a structure.
    ''' </summary>
    Private Sub lbxRows_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not (TypeOf sender Is ListBox) Then Return

        Dim lDimension As api.BExDimension
        Dim lDimensionPropertiesForm As Form
        Dim lListBox As ListBox = CType(sender, ListBox)
        If lListBox.SelectedValue Is Nothing Then Return
        lDimension = pDataProvider.Request.Dimensions(lListBox.SelectedValue.ToString())
        If lDimension.IsStructure Then Return

        lDimensionPropertiesForm = New BExHWindCharacteristicProperties(lDimension)
        lDimensionPropertiesForm.ShowDialog()
        lDimensionPropertiesForm.Dispose()
    End Sub

    Private Sub ListDragSource_MouseMove(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbxColumns.MouseMove, lbxRows.MouseMove, lbxSlicer.MouseMove
        ' Only the first move after an armed press can start a drag; clearing the flag at once
        ' stops later moves from starting another.
        If (Not pDragStart) Then Return

        pDragStart = False
        If (e.Button And MouseButtons.Left) <> MouseButtons.Left Then Return

        Dim lDragContext As DragContext = New DragContext()
        Dim lListBox As ListBox = CType(sender, ListBox)

        ' Get the index of the item the mouse is below.
        Dim lPoint2 As Point = lListBox.PointToClient(New Point(e.X, e.Y))

        ' MouseEventArgs coordinates are already relative to the list box, so they go to
        ' IndexFromPoint unchanged; a press below the last item gives -1 and no drag.
        lDragContext.Index = lListBox.IndexFromPoint(e.X, e.Y)
        If (lDragContext.Index = -1) Then Return

        lDragContext.ListBox = lListBox
        ' The context records the source list, the pressed index and the dimension, which
        ' ListDragTarget_DragDrop uses both to insert the row and to delete the original.
        lDragContext.Dimension = pDataProvider.Request.Dimensions(lDragContext.ListBox.SelectedValue.ToString)

        ' Start the drag-and-drop operation with a DragContext as the dat object.
        Dim lResult As DragDropEffects = lDragContext.ListBox.DoDragDrop(lDragContext, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Move is offered for any data over all three lists; ListDragTarget_DragDrop then acts only
    ''' when a DragContext is present.
    ''' </summary>
    Private Sub ListDragTarget_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lbxColumns.DragOver, lbxRows.DragOver, lbxSlicer.DragOver

        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub ListDragTarget_DragDrop(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.DragEventArgs) Handles lbxColumns.DragDrop, lbxRows.DragDrop, lbxSlicer.DragDrop
        ' Get the index of the item the mouse is below.

        Dim lListBox As ListBox = CType(sender, ListBox)
        ' DragEventArgs coordinates are screen coordinates, so they are converted before
        ' hit-testing; a drop below the items gives -1, which appends.
        Dim lPoint2 As Point = lListBox.PointToClient(New Point(e.X, e.Y))
        Dim lIndex As Integer = lListBox.IndexFromPoint(lPoint2)
        If (e.Data.GetDataPresent(GetType(DragContext))) Then

            Dim lSource As DragContext = CType(e.Data.GetData(GetType(DragContext)), DragContext)
            ' Move the dragged item.

            Dim lDataTable As DataTable = CType(lListBox.DataSource, DataTable)
            If lIndex = -1 Then
                lDataTable.Rows.Add(New Object() {lSource.Dimension.Text, lSource.Dimension.InfoObject})
            Else
                Dim lDataRow As DataRow = lDataTable.NewRow
                lDataRow("Name") = lSource.Dimension.InfoObject
                lDataRow("Text") = lSource.Dimension.Text
                lDataTable.Rows.InsertAt(lDataRow, lIndex)
            End If
            lDataTable.AcceptChanges()
            lListBox.Update()

            ' Delete selected item from list box
            Dim lDataTable2 As DataTable = CType(lSource.ListBox.DataSource, DataTable)
            ' For a drop into the same table, an insert at or before the original position shifts
            ' the original down by one. Example: A,B,C, dragging C (index 2) onto A (0) gives
            ' C,A,B,C and RemoveAt(3) leaves C,A,B; dragging A (0) onto C (2) gives A,B,A,C and
            ' RemoveAt(0) leaves B,A,C.
            If (lDataTable2 Is lDataTable) Then
                If (lIndex > lSource.Index Or lIndex = -1) Then
                    lDataTable2.Rows.RemoveAt(lSource.Index)
                Else
                    lDataTable2.Rows.RemoveAt(lSource.Index + 1)
                End If
            Else
                ' In a different table the source rows did not shift, so the recorded index is
                ' removed as is.
                lDataTable2.Rows.RemoveAt(lSource.Index)
            End If

            lDataTable2.AcceptChanges()
            lSource.ListBox.Update()

        End If

    End Sub

#End Region
#Region "Local Currencies and Currency Translations"

    ''' <summary>
    ''' A new translation only changes the tooltip texts.
    ''' </summary>
    Private Sub cmbTranslations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTranslations.SelectedIndexChanged
        SetToolTips()
    End Sub

    ''' <summary>
    ''' Rebuilds the translation combo for the selected currency. The early return keeps change
    ''' events raised while Initialize fills the combos from rebuilding the list.
    ''' </summary>
    Private Sub cmbCurrencies_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCurrencies.SelectedIndexChanged
        Dim lSelCurrencyName As String = ""
        Dim lTranslations As IEnumerable

        If pInitializeActive Then Return

        Try
            If Not cmbCurrencies.SelectedValue Is Nothing Then
                ' With no currency selected the name stays an empty string and is passed to
                ' Translations as is.
                lSelCurrencyName = CType(cmbCurrencies.SelectedValue, api.BExCurrencyTranslation.BExCurrency).Name
            End If

            lTranslations = api.BExCurrencyTranslation.Translations(lSelCurrencyName)

            Dim lDataTable As DataTable = CType(cmbTranslations.DataSource, DataTable)
            Dim lDataRow As DataRow
            ' The translation table is cleared and refilled, and its "Translation" column stores
            ' the translation object itself, which serves as the combo's selected value.
            lDataTable.Rows.Clear()

            For Each lTranslation As api.BExCurrencyTranslation.BExTranslation In lTranslations
                lDataRow = lDataTable.NewRow
                If Not pTechnicalNames Then
                    lDataRow("Text") = lTranslation.Text
                Else
                    ' With technical names on, the caption is prefixed with the bracketed
                    ' translation name.
                    lDataRow("Text") = "[" & lTranslation.Name & "] " & lTranslation.Text
                End If
                lDataRow("Translation") = lTranslation
                lDataTable.Rows.Add(lDataRow)
                ' The translation matching pCurrentTranslationName is reselected, so the chosen
                ' translation survives a rebuild such as the one triggered by the technical-names
                ' button.
                If pCurrentTranslationName = lTranslation.Name Then
                    cmbTranslations.SelectedValue = lTranslation
                End If
            Next
            SetToolTips()
            SetAccessibilityNames()

        Catch lException As Exception
            BExXMessage.RaiseXMessage(lException)
        End Try
    End Sub

    Private Sub cmbTranslations_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTranslations.MouseHover
        If cmbTranslations.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbTranslations, cmbTranslations.Text)
        End If
    End Sub

    Private Sub cmbCurrencies_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles cmbCurrencies.MouseHover
        If cmbCurrencies.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbCurrencies, cmbCurrencies.Text)
        End If
    End Sub

#End Region
#Region "cmbResultPositionColumns MouseHover and changing size"
    Private Sub cmbResultPositionColumns_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbResultPositionColumns.MouseHover
        If cmbResultPositionColumns.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbResultPositionColumns, cmbResultPositionColumns.Text)
        End If
    End Sub
#End Region
#Region "cmbResultPositionRows MouseHover and changing size"
    Private Sub cmbResultPositionRows_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbResultPositionRows.MouseHover
        If cmbResultPositionRows.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbResultPositionRows, cmbResultPositionRows.Text)
        End If
    End Sub
#End Region

#Region "cmbUniversalHierarchyColumns MouseHover and changing size"
    ''' <summary>
    ''' A hierarchy choice changes the texts that the tooltips and accessibility names are built
    ''' from.
    ''' </summary>
    Private Sub cmbUniversalHierarchyColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUniversalHierarchyColumns.SelectedIndexChanged
        SetToolTips()
        SetAccessibilityNames()
    End Sub
    Private Sub cmbUniversalHierarchyColumns_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUniversalHierarchyColumns.MouseHover
        If cmbUniversalHierarchyColumns.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbUniversalHierarchyColumns, cmbUniversalHierarchyColumns.Text)
        End If
    End Sub
#End Region
#Region "cmbUniversalHierarchyRows MouseHover and changing size"
    Private Sub cmbUniversalHierarchyRows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUniversalHierarchyRows.SelectedIndexChanged
        SetToolTips()
        SetAccessibilityNames()
    End Sub
    Private Sub cmbUniversalHierarchyRows_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUniversalHierarchyRows.MouseHover
        If cmbUniversalHierarchyRows.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbUniversalHierarchyRows, cmbUniversalHierarchyRows.Text)
        End If
    End Sub
#End Region

#Region "cmbZeroSuppressionApplyTo MouseHover and changing size"

#End Region

#Region "cmbSignDisplay MouseHover and changing size"
    Private Sub cmbSignDisplay_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSignDisplay.MouseHover
        If cmbSignDisplay.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbSignDisplay, cmbSignDisplay.Text)
        End If
    End Sub
#End Region
#Region "cmbZeroDisplay MouseHover and changing size"
    Private Sub cmbZeroDisplay_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbZeroDisplay.MouseHover
        If cmbZeroDisplay.Text <> "" Then
            ttpLocalQueryProp.SetToolTip(cmbZeroDisplay, cmbZeroDisplay.Text)
        End If
    End Sub

    ''' <summary>
    ''' Detaches HandleClick from every menu item created by ctmNavigation_Popup, then drops the
    ''' list.
    ''' </summary>
    Private Sub BExHWindQueryProperties_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        For Each lMenuItem As MenuItem In pListOfMenuItems
            RemoveHandler lMenuItem.Click, AddressOf HandleClick
        Next
        pListOfMenuItems = Nothing
    End Sub

#End Region

    Private Sub Initialize()
        ' The flag stays set while the Set* calls fill controls, so
        ' cmbCurrencies_SelectedIndexChanged returns early for any change event they raise, and it
        ' is cleared on the last line.
        pInitializeActive = True
        btnTechnicalNames.ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
        btnTechnicalNames.ImageIndex = 419

        SetTexts()
        SetDisplayOptions()
        SetPresentation()
        SetPresentationOptions()
        SetZeroSuppression()
        SetProperties()
        SetNavigation()

        'hiding local currencies and translations option if read from archive workbook
        SetCurrencyTranslations()

        SetToolTips()
        SetAccessibilityNames()

        ' [BEGIN: allow input]
        Select Case Me.pDataProvider.Request.State.Input
            ' The allow-input box follows the request's AllowInput for None and RunTimePlanning;
            ' in Distribution it is disabled and unchecked. Other input modes leave the box
            ' untouched.
            Case api.BExState.BExInputMode.None
                cbxAllowInput.Enabled = True
                cbxAllowInput.Checked = Me.pDataProvider.Request.Properties.AllowInput
            Case api.BExState.BExInputMode.RunTimePlanning
                cbxAllowInput.Enabled = True
                cbxAllowInput.Checked = Me.pDataProvider.Request.Properties.AllowInput
            Case api.BExState.BExInputMode.Distribution
                cbxAllowInput.Enabled = False
                cbxAllowInput.Checked = False
        End Select
        ' [END: allow input]

        'Help button
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            ' Context help is set up only when a connection exists, because the documentation
            ' address comes from the communication services.
            hlpQueryProperties.HelpNamespace = dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.Properties, "", Nothing)
            hlpQueryProperties.SetHelpNavigator(Me, HelpNavigator.Index)
        End If
        pInitializeActive = False
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' The dialog is hidden first, and Submit is then passed as a SubmitDialogue delegate to
        ' BExThreads.Process.
        Me.Hide()
        BExThreads.Process(New BExThreads.SubmitDialogue(AddressOf Submit))
    End Sub

End Class
