Option Strict Off
Option Explicit On

Imports dramevel.bi.et.selector.api

Partial Friend Class SelUICtrlTableView

#Region "Fields"
    Private Const gcDefaultCharColWidth As Integer = 140
    Private Const gcDefaultAttrColWidth As Integer = 100
    ''' <summary>
    ''' Subtracted from the control width so a single column fits inside the list border.
    ''' </summary>
    Private Const gcBorderWidth As Integer = 4

    Private pDisplayMode As SelUIDisplayMode
#End Region

#Region "Events"

    Public Event RowDoubleClicked()
    Public Event RowsMovedToRight()
    Public Event ItemsDragDropped()
    Public Event SelectedRowsChanged()

#End Region

    '************************************************************************************************************
    ' Methods to fill the ValueTable with data
    '************************************************************************************************************

    'Creates the column for the Leadcolumn and the optional AttributeColumns
    Public Sub SetColumns(ByVal iLeadColumn As ISelUITableColumn, _
                           ByVal iAttributeColumns As SelUITableColumns)
        Dim vColumn As ISelUITableColumn
        Dim vColumnHeader As ColumnHeader

        With mTableView
            ' Paired with EndUpdate so the columns are redrawn once, not after each Add.
            .BeginUpdate()

            '1. Clear the ValueTable
            .Columns.Clear()

            '2. Add Lead- and Attributecolumns
            vColumnHeader = New ColumnHeader
            vColumnHeader.Text = iLeadColumn.Text
            'if no AttributeColumns are defined, extend the lead column to the whole width
            'otherwise set the default width
            If iAttributeColumns Is Nothing OrElse iAttributeColumns.Count = 0 Then
                ' A single lead column fills the control, for example 300 - 4 = 296 pixels.
                ' The resize handler keeps this rule afterwards.
                vColumnHeader.Width = Me.Width - gcBorderWidth
            Else
                vColumnHeader.Width = gcDefaultCharColWidth
            End If
            .Columns.Add(vColumnHeader)

            ' A Nothing collection is allowed and leaves only the lead column.
            If Not iAttributeColumns Is Nothing Then
                For Each vColumn In iAttributeColumns
                    vColumnHeader = New ColumnHeader
                    vColumnHeader.Text = vColumn.Text
                    vColumnHeader.Width = gcDefaultAttrColWidth
                    .Columns.Add(vColumnHeader)
                Next
            End If

            .EndUpdate()
        End With

    End Sub

    'Display the values in the ValueTable based on the AttributeColumns
    Public Sub DisplayRows(ByVal iRows As SelUITableRows)
        ' A Nothing or empty row list shows the NoValues row instead of leaving the table
        ' blank.
        If iRows Is Nothing OrElse iRows.Count < 1 Then
            DisplayNoValueRow()
            Exit Sub
        End If

        'Create the items in the ValueTable based on the AttributeColumns
        Dim vRow As ISelUITableRow
        Dim vItem As ListViewItem
        Dim vDispText As String

        With mTableView
            .BeginUpdate()

            .Items.Clear()
            For Each vRow In iRows
                vDispText = SelUIGlobal.DisplayText(vRow.Value.Key, vRow.Value.Text, Me.pDisplayMode)
                vItem = New ListViewItem(GetDisplayText(vRow), GetImageIndex(vRow))
                vItem.Tag = vRow  'reference on the value which is displayed by the item (set once)
                mTableView.Items.Add(vItem)
            Next

            .EndUpdate()

            If .Items.Count > 0 Then
                ' Selecting the first row raises SelectedRowsChanged through
                ' mTableView_SelectedIndexChanged.
                .Items.Item(0).Selected = True
            End If
        End With
    End Sub

    'Displays the LoadingValueRow in the ValueTable
    Public Sub DisplayLoadingRow()
        Dim vRow As ISelUITableRow
        Dim vItem As ListViewItem
        Dim vDispText As String

        With mTableView
            .BeginUpdate()

            .Items.Clear()

            ' Key and text are both the loading message, so the same message shows whichever
            ' display mode is active.
            vRow = New SelUITableRow(New SelUIStatusValue(SELTexts.LoadingValues, SELTexts.LoadingValues, SelUIStatusType.Loading))
            vDispText = SelUIGlobal.DisplayText(vRow.Value.Key, vRow.Value.Text, Me.pDisplayMode)
            vItem = New ListViewItem(GetDisplayText(vRow), GetImageIndex(vRow))
            vItem.Tag = vRow
            mTableView.Items.Add(vItem)

            .EndUpdate()

            If .Items.Count > 0 Then
                .Items.Item(0).Selected = True
            End If
        End With
    End Sub

    'Displays the NoValueRow in the ValueTable
    Public Sub DisplayNoValueRow()
        Dim vRow As ISelUITableRow
        Dim vItem As ListViewItem
        Dim vDispText As String

        With mTableView
            .BeginUpdate()

            .Items.Clear()

            ' Key and text are both the no-values message, so every display mode shows the
            ' same text.
            vRow = New SelUITableRow(New SelUIStatusValue(SELTexts.NoValues, SELTexts.NoValues, SelUIStatusType.NoValues))
            vDispText = SelUIGlobal.DisplayText(vRow.Value.Key, vRow.Value.Text, Me.pDisplayMode)
            vItem = New ListViewItem(GetDisplayText(vRow), GetImageIndex(vRow))
            vItem.Tag = vRow
            mTableView.Items.Add(vItem)

            .EndUpdate()

            If .Items.Count > 0 Then
                .Items.Item(0).Selected = True
            End If
        End With

    End Sub

    'Getter returns a reference to the values currently selected in the ValueTable
    Public ReadOnly Property SelectedRows() As SelUITableRows
        Get
            SelectedRows = New SelUITableRows
            Dim vItem As ListViewItem
            Dim vValue As ISelUITableRow

            For Each vItem In mTableView.SelectedItems
                ' Every item added by this class has its row in Tag, so the cast holds for all
                ' items.
                vValue = CType(vItem.Tag, ISelUITableRow)

                ' The Loading and NoValues placeholder rows are never returned. If only a
                ' placeholder is selected, the result is an empty collection.
                If vValue.ValueType <> SelUIKeyTextValueType.StatusValue Then
                    SelectedRows.Add(vValue)
                End If
            Next
        End Get
    End Property

    'true if the user can mark multiple table rows in the ValueTable, false =single marking
    Public Property AllowMultipleSelection() As Boolean
        Get
            AllowMultipleSelection = mTableView.MultiSelect
        End Get
        Set(ByVal iValue As Boolean)
            mTableView.MultiSelect = iValue
        End Set
    End Property

    'displays the values in the ValueTable in the mode specified in iMode
    Public Sub ChangeDisplayMode(ByVal iMode As SelUIDisplayMode)
        ' Stored first because SetItemDisplayText reads pDisplayMode through GetDisplayText.
        ' Only texts are rebuilt; images and the number of items stay as they are.
        Me.pDisplayMode = iMode
        Dim vItem As ListViewItem

        With mTableView
            .BeginUpdate()

            'loop over each row and rebuild the display text
            For Each vItem In .Items
                Me.SetItemDisplayText(vItem)
            Next

            .EndUpdate()
        End With
    End Sub

    '************************************************************************************************************
    ' Methods for constructor and destructor
    '************************************************************************************************************

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'inits the form and the controls
        Init()
    End Sub

#Region "Initializes and setup the form and the controls"
    Private Sub Init()

        'init the smallimagelist for the valuetable
        mTableView.SmallImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList

        ' Must be set before DisplayLoadingRow, because GetDisplayText reads pDisplayMode.
        pDisplayMode = SelUIDisplayMode.Default

        'for optically reasons the Loading Row is displayed in the table at the beginning
        DisplayLoadingRow()

    End Sub

#End Region

#Region " Displays the Values in the ValueTable "
    Private Sub SelUICtrlValueTable_Resize(ByVal iSender As System.Object, ByVal iEvents As System.EventArgs) Handles MyBase.Resize
        'if the value table has only one column, force to extend the width to the current width of the control
        If mTableView.Columns.Count = 1 Then
            ' Applies only while the table has exactly one column. With attribute columns, the
            ' user-set widths are kept.
            mTableView.Columns.Item(0).Width = Me.Width - gcBorderWidth
        End If
    End Sub

    'gets the imageindex to be displayed for the values within the valuetable
    Private Function GetImageIndex(ByVal iValue As ISelUITableRow) As Integer

        Select Case iValue.ValueType
            Case SelUIKeyTextValueType.FixValue
                Return 94 ' SelImgClsFiles.drpvalue
            Case SelUIKeyTextValueType.VariableValue
                Return gcDefaultAttrColWidth
            Case SelUIKeyTextValueType.StatusValue
                ' Status rows must carry their SelUIStatusValue in Tag. Only the Loading
                ' status gets an image.
                If CType(iValue.Tag, SelUIStatusValue).StatusType = SelUIStatusType.Loading Then
                    Return 73 ' SelImgClsFiles.Loading
                Else
                    ' -1 shows the NoValues row without an image.
                    Return -1
                End If
            Case SelUIKeyTextValueType.FixNode
                Return 90 ' SelImgClsFiles.Check
            Case Else
                Return -1
        End Select

    End Function

    'Set the text for each column in a row
    Private Sub SetItemDisplayText(ByVal iItem As ListViewItem)
        Dim loopCol As Integer
        ' The cast needs the Tag to be a SelUITableRow instance, not just any ISelUITableRow.
        ' Every item added in this class meets that.
        Dim vValue As SelUITableRow = CType(iItem.Tag, SelUITableRow)
        Dim vSubItem As ListViewItem.ListViewSubItem
        Dim vArrText() As String = GetDisplayText(vValue)
        If Not vArrText Is Nothing Then
            For Each vText As String In vArrText
                ' Items are built from the same GetDisplayText array, so the sub item count
                ' matches the text count as long as the row's attribute values have not
                ' changed.
                vSubItem = iItem.SubItems(loopCol)
                If Not vSubItem Is Nothing Then
                    vSubItem.Text = vText
                End If
                loopCol += 1
            Next
        End If
    End Sub

    'gets the columntext of the value item to be displayed in the valuetable (depends on current displaymode)
    Private Function GetDisplayText(ByVal iRow As ISelUITableRow) As String()
        Dim vIndex As Integer
        Dim vText() As String = New String(250) {}
        'first column display lead value (char)
        vText(0) = SelUIGlobal.DisplayText(iRow.Value.Key, iRow.Value.Text, Me.pDisplayMode)
        Dim vAttrValue As SelUIKeyTextValue

        'other column display attribute value  
        For Each vAttrValue In iRow.AttributeValues
            ' Each attribute value goes into the next slot after the lead text. The buffer
            ' holds 251 entries, so a row can carry at most 250 attribute values.
            vIndex += 1
            vText(vIndex) = SelUIGlobal.DisplayText(vAttrValue.Key, vAttrValue.Text, Me.pDisplayMode)
        Next
        ' Trims the buffer to the entries actually filled. For example, a row with 3 attribute
        ' values yields 4 texts: lead, then attributes 1 to 3.
        ReDim Preserve vText(vIndex)
        Return vText

    End Function

#End Region

#Region "Eventhandler for Events fired by the mTableView"
    'Event occures when a table row is selected within the mTableView
    Private Sub mTableView_SelectedIndexChanged(ByVal iSender As System.Object, ByVal iEvents As System.EventArgs) Handles mTableView.SelectedIndexChanged
        RaiseEvent SelectedRowsChanged()
    End Sub

    'Event occures when a table row is double-clicked  within the mTableView
    Private Sub mTableView_DoubleClick(ByVal iSender As Object, ByVal iEvents As System.EventArgs) Handles mTableView.DoubleClick
        RaiseEvent RowDoubleClicked()
    End Sub

    'Event occures when a key is pressed while the focus is in the mTableView
    Private Sub mTableView_KeyDown(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.KeyEventArgs) Handles mTableView.KeyDown
        'If CTRL + "->" (->) is pressed, fire an event to add the selected value to the
        'row selection list in the property grid
        If iEvents.KeyCode = System.Windows.Forms.Keys.Right Then
            ' Any of Alt, Ctrl or Shift triggers the event, not only Ctrl. A plain Right arrow
            ' is left to the ListView.
            If iEvents.Alt OrElse iEvents.Control OrElse iEvents.Shift Then
                RaiseEvent RowsMovedToRight()
            End If
        End If
    End Sub

    'Event occures when a table row is dragged within the mTableView
    Private Sub mTableView_ItemDrag(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.ItemDragEventArgs) Handles mTableView.ItemDrag
        'set the dataobject to be dragged (listviewitems)
        DoDragDrop(iEvents.Item, DragDropEffects.Move)
    End Sub

    'Event occures when a table row is dropped within the mTableView
    Private Sub mTableView_DragDrop(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles mTableView.DragDrop
        'if the drop comes from the property grid (listviewitem) and this has been successfull
        'then  fire an event to handle the selected rows outside this control
        'keep in mind, that a drag and drop from the table view to itself is possible
        If iEvents.Data.GetDataPresent("System.Windows.Forms.ListViewItem", False) Then
            ' This is the ListViewItem handed to DoDragDrop in mTableView_ItemDrag.
            Dim vItem As ListViewItem = CType(iEvents.Data.GetData("System.Windows.Forms.ListViewItem"), ListViewItem)
            ' Dragging rows from this table onto itself raises no event, so a drop back onto
            ' the source changes nothing.
            If Not vItem Is Nothing AndAlso vItem.ListView IsNot mTableView Then
                RaiseEvent ItemsDragDropped()
            End If
        Else
            ' Any other data format is passed on unchecked; the receiver decides what to do
            ' with it.
            RaiseEvent ItemsDragDropped()
        End If
    End Sub

    'Event occures when a table row is dragged within the mTableView and enters it
    Private Sub mTableView_DragEnter(ByVal iSender As Object, ByVal iEvents As System.Windows.Forms.DragEventArgs) Handles mTableView.DragEnter
        ' Move is always accepted here whatever the data format; filtering happens only in
        ' mTableView_DragDrop.
        iEvents.Effect = DragDropEffects.Move
    End Sub

#End Region

End Class
