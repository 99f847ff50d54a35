' Fills the query properties dialog from the data provider's request and writes the user's choices
' back to it. SetTexts, SetToolTips and SetZeroSuppression set captions, tooltips and the
' zero-suppression combo boxes. UpdateCaptionDisplay, UpdateNavigationDisplay and
' UpdateUnivHierDisplay rebuild the title, the three axis lists and the hierarchy-level combos
' from the current dimensions, honouring pTechnicalNames. Submit then pushes every tab into
' pDataProvider.Request through its property setters and SetNavigationState. The pRows, pColumns
' and pSlicer tables bound by UpdateNavigationDisplay are the same tables SubmitNaviagtionState
' reads back, so the row order they hold at submit time becomes the axis order.
Imports dramevel.bi.et.analyzer.api.BExProperties
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.core


Partial Friend NotInheritable Class BExHWindQueryProperties
    Inherits System.Windows.Forms.Form

#Region " private members "
    ''' <summary>
    ''' Assigns the localized caption of each label, radio button, check box, tab page and button;
    ''' it does not depend on any current selection.
    ''' </summary>
    Private Sub SetTexts()
        ' The title carries only the query description here; UpdateCaptionDisplay replaces it and
        ' appends the technical query name when pTechnicalNames is set.
        Me.Text = BExAddInTexts.LocalQueryPropertiesOf(pDataProvider.Request.Properties.QueryDescription)
        lblPresentTheDataIn.Text = BExAddInTexts.PresentTheDataIn
        lblColumns.Text = BExAddInTexts.ChangeOrder
        lblRows.Text = BExAddInTexts.ChangeOrder
        lblSlicer.Text = BExAddInTexts.ChangeOrder
        rdbTabularView.Text = BExAddInTexts.TabularView
        rdbOlapView.Text = BExAddInTexts.MultidimensionalView
        chkUniversalHierarchyColumns.Text = BExAddInTexts.DisplayTheColumnsHierarchicallyAndExpandTill
        chkUniversalHierarchyRows.Text = BExAddInTexts.DisplayTheRowsHierarchicallyAndExpandTill
        btnCancel.Text = BExAddInTexts.Cancel
        btnOk.Text = BExAddInTexts.Ok
        lblDisplayOfSigns.Text = BExAddInTexts.DisplayOfSigns
        lblDisplayOfZeros.Text = BExAddInTexts.DisplayOfZeros
        lblResultPositionRows.Text = BExAddInTexts.ResultPositionForTheRows
        lblResultPositionColumns.Text = BExAddInTexts.ResultPositionForTheColumns
        tbpDataFormatting.Text = BExAddInTexts.DataFormatting
        tbpPresentationOptions.Text = BExAddInTexts.PresentationOptions
        lbxSlicer.Text = BExAddInTexts.FreeCharacteristics
        Me.lbxSlicer.AccessibleDescription = BExAddInTexts.FreeCharacteristics
        Me.lbxRows.AccessibleDescription = BExAddInTexts.Rows
        Me.lbxColumns.AccessibleDescription = BExAddInTexts.Columns
        chkEditable.Text = BExAddInTexts.Edittable
        lblShowZerosAs.Text = BExAddInTexts.ShowZerosAs
        rdbConvertToCurrency.Text = BExAddInTexts.ConvertToCurrency
        ' The accessible role and name are set explicitly so assistive tools announce this control
        ' as a radio button under the same text it shows.
        rdbConvertToCurrency.AccessibleRole = Windows.Forms.AccessibleRole.RadioButton
        rdbConvertToCurrency.AccessibleName = BExAddInTexts.ConvertToCurrency
        cbxAllowInput.Text = BExAddInTexts.AllowInput
    End Sub

    '''<summary>sets ToolTips to corresponding control</summary>
    Public Sub SetToolTips()
        ' The first group of tooltips covers the buttons that move a dimension from one axis to
        ' another.
        ttpLocalQueryProp.SetToolTip(btnMoveColToRow, BExAddInTexts.MoveSelectedDimensionFromColumnsToTheRows)
        ttpLocalQueryProp.SetToolTip(btnMoveRowToCol, BExAddInTexts.MoveSelectedDimensionFromRowsToTheColumns)
        ttpLocalQueryProp.SetToolTip(btnMoveRowToSlicer, BExAddInTexts.MoveSelectedDimensionFromRowsToTheFreeCharacteristics)
        ttpLocalQueryProp.SetToolTip(btnMoveSlicerToRow, BExAddInTexts.MoveSelectedDimensionFromFreeCharateristicsToTheRows)

        ' These buttons shift the selected entry one step within its own list.
        ttpLocalQueryProp.SetToolTip(btnMoveDownColumns, BExAddInTexts.MoveDownCol)
        ttpLocalQueryProp.SetToolTip(btnMoveUpColumns, BExAddInTexts.MoveUpCol)
        ttpLocalQueryProp.SetToolTip(btnMoveDownRows, BExAddInTexts.MoveDownRows)
        ttpLocalQueryProp.SetToolTip(btnMoveUpRows, BExAddInTexts.MoveUpRows)
        ttpLocalQueryProp.SetToolTip(btnMoveDownSlicer, BExAddInTexts.MoveDownFree)
        ttpLocalQueryProp.SetToolTip(btnMoveUpSlicer, BExAddInTexts.MoveUpFree)

        ' The "Total" buttons move the selected entry to the very top or bottom of its list rather
        ' than by one step.
        ttpLocalQueryProp.SetToolTip(btnMoveDownTotalColumns, BExAddInTexts.MoveBottomCol)
        ttpLocalQueryProp.SetToolTip(btnMoveUpTotalColumns, BExAddInTexts.MoveTopCol)
        ttpLocalQueryProp.SetToolTip(btnMoveDownTotalRows, BExAddInTexts.MoveBottomRows)
        ttpLocalQueryProp.SetToolTip(btnMoveUpTotalRows, BExAddInTexts.MoveTopRows)
        ttpLocalQueryProp.SetToolTip(btnMoveDownTotalSlicer, BExAddInTexts.MoveBottomFree)
        ttpLocalQueryProp.SetToolTip(btnMoveUpTotalSlicer, BExAddInTexts.MoveTopFree)

        ' Each combo tooltip shows the text of the selected item. A SelectedIndex of -1 would make
        ' Items.Item throw, so an empty selection leaves the previous tooltip in place. The
        ' tooltip reflects the selection only as it stands when this method runs.
        If cmbTranslations.SelectedIndex >= 0 Then
            ttpLocalQueryProp.SetToolTip(cmbTranslations, cmbTranslations.GetItemText(cmbTranslations.Items.Item(cmbTranslations.SelectedIndex)))
        End If

        If cmbCurrencies.SelectedIndex >= 0 Then
            ttpLocalQueryProp.SetToolTip(cmbCurrencies, cmbCurrencies.GetItemText(cmbCurrencies.Items.Item(cmbCurrencies.SelectedIndex)))
        End If
        ' The form's tooltip copies the caption, so it includes the technical query name only if
        ' UpdateCaptionDisplay ran before this.
        ttpLocalQueryProp.SetToolTip(Me, Me.Text)

        If cmbUniversalHierarchyColumns.SelectedIndex >= 0 Then
            ttpLocalQueryProp.SetToolTip(cmbUniversalHierarchyColumns, cmbUniversalHierarchyColumns.GetItemText(cmbUniversalHierarchyColumns.Items.Item(cmbUniversalHierarchyColumns.SelectedIndex)))
        End If

        If cmbUniversalHierarchyRows.SelectedIndex >= 0 Then
            ttpLocalQueryProp.SetToolTip(cmbUniversalHierarchyRows, cmbUniversalHierarchyRows.GetItemText(cmbUniversalHierarchyRows.Items.Item(cmbUniversalHierarchyRows.SelectedIndex)))
        End If

        ' The tooltip names the action a click would take, so it offers to hide technical names
        ' while they are shown and the reverse.
        If pTechnicalNames = True Then
            ttpLocalQueryProp.SetToolTip(btnTechnicalNames, BExAddInTexts.DoNotDisplayTechnicalNames)
        Else
            ttpLocalQueryProp.SetToolTip(btnTechnicalNames, BExAddInTexts.DisplayTechnicalNames)
        End If
    End Sub

    ''' <summary>
    ''' Sets up the Zerosuppression components.
    ''' </summary>
    Private Sub SetZeroSuppression()
        ' Binds each combo to a DataTable of display text and enum value, so SelectedValue yields
        ' the enum directly, then preselects the request's current settings.
        Dim item As DataRow
        Dim dt As DataTable

        dt = New DataTable
        tbpZeroSuppression.Text = BExAddInTexts.ZeroSuppression
        lblZeroSuppression.Text = BExAddInTexts.ZeroSuppression
        lblZeroSuppressionApplyTo.Text = BExAddInTexts.ApplyTo
        ' A structure check box is shown only when that structure exists. When hidden, it keeps
        ' whatever Checked state it has, and SubmitZeroSuppression still passes that state on.
        If Not pDataProvider.Request.Dimensions.Structure1 Is Nothing Then
            cbkApplyToStructure1.Text = BExAddInTexts.ApplyZeroSuppressionToMembersOf(pDataProvider.Request.Dimensions.Structure1.Text)
            cbkApplyToStructure1.Checked = pDataProvider.Request.Properties.ApplyZeroSuppressionToMembersOfStructure1
        Else
            cbkApplyToStructure1.Visible = False
        End If

        If Not pDataProvider.Request.Dimensions.Structure2 Is Nothing Then
            cbkApplyToStructure2.Text = BExAddInTexts.ApplyZeroSuppressionToMembersOf(pDataProvider.Request.Dimensions.Structure2.Text)
            cbkApplyToStructure2.Checked = pDataProvider.Request.Properties.ApplyZeroSuppressionToMembersOfStructure2
        Else
            cbkApplyToStructure2.Visible = False
        End If

        ' Columns.Add returns the new DataColumn, so its type is set before any row exists. The
        ' enum type lets SelectedValue match the enum value assigned below.
        dt.Columns.Add("Text").DataType = GetType(String)
        dt.Columns.Add("ZeroSuppression").DataType = GetType(BExProperties.BExZeroSuppression)
        ' The combo is bound before any rows are added; rows added afterwards appear in the bound
        ' list in insertion order, giving None, AllValuesZero, Active.
        cmbZeroSuppression.DataSource = dt
        cmbZeroSuppression.DisplayMember = "Text"
        cmbZeroSuppression.ValueMember = "ZeroSuppression"
        item = dt.NewRow()
        item("Text") = BExAddInTexts.None
        item("ZeroSuppression") = BExProperties.BExZeroSuppression.None
        dt.Rows.Add(item)
        item = dt.NewRow()
        item("Text") = BExAddInTexts.ActiveAllValuesZero
        item("ZeroSuppression") = BExProperties.BExZeroSuppression.AllValuesZero
        dt.Rows.Add(item)
        item = dt.NewRow()
        item("Text") = BExAddInTexts.Active
        item("ZeroSuppression") = BExProperties.BExZeroSuppression.Active
        dt.Rows.Add(item)

        ' Preselection works by matching the request's enum value against the ZeroSuppression
        ' column.
        cmbZeroSuppression.SelectedValue = pDataProvider.Request.Properties.ZeroSuppression()

        ' A fresh table is created for the axis combo; the first table stays bound to
        ' cmbZeroSuppression.
        dt = New DataTable
        dt.Columns.Add("Text").DataType = GetType(String)
        dt.Columns.Add("ZeroSuppressionAxis").DataType = GetType(BExProperties.BExZeroSuppressionAxis)
        cmbZeroSuppressionApplyTo.DataSource = dt
        cmbZeroSuppressionApplyTo.DisplayMember = "Text"
        cmbZeroSuppressionApplyTo.ValueMember = "ZeroSuppressionAxis"
        item = dt.NewRow()
        item("Text") = BExAddInTexts.RowsAndColumns
        item("ZeroSuppressionAxis") = BExProperties.BExZeroSuppressionAxis.RowsAndColumns
        dt.Rows.Add(item)
        item = dt.NewRow()
        item("Text") = BExAddInTexts.Rows
        item("ZeroSuppressionAxis") = BExProperties.BExZeroSuppressionAxis.Rows
        dt.Rows.Add(item)
        item = dt.NewRow()
        item("Text") = BExAddInTexts.Columns
        item("ZeroSuppressionAxis") = BExProperties.BExZeroSuppressionAxis.Columns
        dt.Rows.Add(item)

        ' Preselects the axis the request currently uses, matched against the ZeroSuppressionAxis
        ' column as above.
        cmbZeroSuppressionApplyTo.SelectedValue = pDataProvider.Request.Properties.ZeroSuppressionAxis()
    End Sub

    ''' <summary>
    ''' Writes every tab into the request in a fixed sequence. Each step reads only its own
    ''' controls, and the navigation state is set after all property setters have run.
    ''' </summary>
    Private Sub Submit()
        'View part: apply UniversalHierarchy and ListFormat
        SubmitViewPart()
        SubmitPresentationOptions()
        SubmitDisplayOptions()
        SubmitZeroSuppression()
        SubmitNaviagtionState()
        SubmitCurrencyTranslation()
    End Sub

    ''' <summary>
    ''' Sets the property "Currency Translation".
    ''' </summary>
    Private Sub SubmitCurrencyTranslation()
        ' Only the radio button that is checked determines which SetCurrencyTranslation overload
        ' runs. If none of the three is checked, nothing is written.
        Dim translation As BExCurrencyTranslation.BExTranslation
        Dim currency As BExCurrencyTranslation.BExCurrency

        ' When the request reports no currency availability, the method returns at once and the
        ' request's currency translation stays as it was.
        If pDataProvider.Request.State.CurrencyAvailability = BExState.BExCurrencyAvailability.eNone Then
            Return
        End If

        'set according to the radio button selected.
        If rdbConvertAsDefinedInQD.Checked Then
            pDataProvider.Request.Properties.SetCurrencyTranslation(True)
        ElseIf rdbShowOriginalCurrency.Checked Then
            pDataProvider.Request.Properties.SetCurrencyTranslation(False)
        ElseIf rdbConvertToCurrency.Checked Then
            ' SelectedItem is tested before the cast so an empty combo gives Nothing instead of
            ' casting an empty value. For example, a currency picked with no translation passes
            ' the currency's name and Nothing for the translation.
            If cmbCurrencies.SelectedItem Is Nothing Then
                currency = Nothing
            Else
                currency = CType(cmbCurrencies.SelectedValue, BExCurrencyTranslation.BExCurrency)
            End If

            If cmbTranslations.SelectedItem Is Nothing Then
                translation = Nothing
            Else
                translation = CType(cmbTranslations.SelectedValue, BExCurrencyTranslation.BExTranslation)
            End If

            ' Names, not objects, are passed. The third argument carries the check box for
            ' considering the query definition.
            pDataProvider.Request.Properties.SetCurrencyTranslation(If(currency Is Nothing, Nothing, currency.Name), If(translation Is Nothing, Nothing, translation.Name), cbxConsiderQueryDefintion.Checked)
        End If
    End Sub

    ''' <summary>
    ''' Sets the properties, which are set via Checkboxes.
    ''' </summary>
    Private Sub SubmitDisplayOptions()
        'masterdata
        pDataProvider.Request.Properties.SetDisplayLinksForDocumentsOnData(cbkDisplayDocumentsOnData.Checked)
        ' Each check box on the display page maps one to one onto a Boolean setter of the request
        ' properties.
        pDataProvider.Request.Properties.SetDisplayLinksForDocumentsOnMasterData(cbkDisplayDocumentsOnMasterData.Checked)
        pDataProvider.Request.Properties.SetDisplayLinksForDocumentsOnMetaData(cbkDisplayDocumentsOnMetaData.Checked)
        pDataProvider.Request.Properties.SetSupppressRepeatedKeyValues(cbkSuppressRepeatedKeyValues.Checked)
        pDataProvider.Request.Properties.SetDisplayScalingFactor(cbkDisplayScalingFactors.Checked)
        pDataProvider.Request.Properties.SetAllowInput(cbxAllowInput.Checked)
    End Sub

    Private Sub SubmitNaviagtionState()
        ' The argument order is rows, columns, slicer. Each list is built from the current row
        ' order of the bound table, so an entry's position in a list box becomes its position on
        ' that axis.
        pDataProvider.Request.Dimensions.SetNavigationState(FillArrayListFromDataGrid(pRows), FillArrayListFromDataGrid(pColumns), FillArrayListFromDataGrid(pSlicer), True)
    End Sub

    Private Sub SubmitPresentationOptions()
        ' Each combo's SelectedValue is cast to its enum and passed to the matching setter.
        Dim resultPositionColumns As BExProperties.BExResultPositionColumns
        Dim resultPositionRows As BExProperties.BExResultPositionRows
        Dim zeroPresentation As BExProperties.BExZeroPresentation
        Dim zeroText As String
        Dim signPresentation As BExProperties.BExSignPresentation

        resultPositionColumns = CType(cmbResultPositionColumns.SelectedValue, BExProperties.BExResultPositionColumns)
        pDataProvider.Request.Properties.SetResultPositionColumns(resultPositionColumns)

        resultPositionRows = CType(cmbResultPositionRows.SelectedValue, BExProperties.BExResultPositionRows)
        pDataProvider.Request.Properties.SetResultPositionRows(resultPositionRows)

        zeroPresentation = CType(cmbZeroDisplay.SelectedValue, BExProperties.BExZeroPresentation)
        pDataProvider.Request.Properties.SetZeroPresentation(zeroPresentation)

        ' The zero text is passed exactly as typed, whatever zero presentation is chosen.
        zeroText = tbxZeroPresentation.Text
        pDataProvider.Request.Properties.SetZeroText(zeroText)

        signPresentation = CType(cmbSignDisplay.SelectedValue, BExProperties.BExSignPresentation)
        pDataProvider.Request.Properties.SetSignPresentation(signPresentation)
    End Sub

    Private Sub SubmitViewPart()
        ' The OLAP radio button selects the multidimensional format; any other state, including
        ' the tabular button, selects the plain list format.
        Dim hierarchyLevel As Integer

        'view part: ApplyHierarchy and ListFormat
        If rdbOlapView.Checked Then
            pDataProvider.Request.Properties.SetListFormat(BExProperties.BExListFormat.MultiDimensionalListFormat)
        Else
            pDataProvider.Request.Properties.SetListFormat(BExProperties.BExListFormat.ListFormat)
        End If

        ' The level comes from the combo's Dimension column, which UpdateUnivHierDisplay fills
        ' with the dimension's running position. For example, choosing the second column dimension
        ' passes 2, and no selection falls back to 1.
        If chkUniversalHierarchyColumns.Checked Then
            If cmbUniversalHierarchyColumns.SelectedItem Is Nothing Then
                hierarchyLevel = 1
            Else
                hierarchyLevel = CType(cmbUniversalHierarchyColumns.SelectedValue, Integer)
            End If
            pDataProvider.Request.Properties.SetUniversalPresentationHierarchyOnColumns(True, hierarchyLevel)
        Else
            pDataProvider.Request.Properties.SetUniversalPresentationHierarchyOnColumns(False, hierarchyLevel)
        End If

        ' Rows follow the same rule as columns, using the row combo's own numbering.
        If Me.chkUniversalHierarchyRows.Checked Then
            If cmbUniversalHierarchyRows.SelectedItem Is Nothing Then
                hierarchyLevel = 1
            Else
                hierarchyLevel = CType(cmbUniversalHierarchyRows.SelectedValue, Integer)
            End If

            pDataProvider.Request.Properties.SetUniversalPresentationHierarchyOnRows(True, hierarchyLevel)
        Else
            pDataProvider.Request.Properties.SetUniversalPresentationHierarchyOnRows(False, hierarchyLevel)
        End If
    End Sub

    ''' <summary>
    ''' Submits the settings in the zerosuppression page.
    ''' </summary>
    Private Sub SubmitZeroSuppression()
        Dim zerosuppression As BExProperties.BExZeroSuppression
        Dim zerosuppressionaxis As BExProperties.BExZeroSuppressionAxis

        ' Both combos hold enum values in their value columns, so the casts recover the values set
        ' up in SetZeroSuppression. The structure flags come from the check boxes, hidden or not.
        zerosuppression = CType(cmbZeroSuppression.SelectedValue, BExProperties.BExZeroSuppression)
        zerosuppressionaxis = CType(cmbZeroSuppressionApplyTo.SelectedValue, BExProperties.BExZeroSuppressionAxis)
        pDataProvider.Request.Properties.SetZeroSuppression(zerosuppression, zerosuppressionaxis, cbkApplyToStructure1.Checked, cbkApplyToStructure2.Checked)
    End Sub

    ''' <summary>
    ''' With technical names on, the query name is appended in brackets after a space. For example,
    ''' description "Sales" with query "QS" gives LocalQueryPropertiesOf("Sales [QS]").
    ''' </summary>
    Public Sub UpdateCaptionDisplay()
        If pTechnicalNames = True Then
            Me.Text = BExAddInTexts.LocalQueryPropertiesOf(pDataProvider.Request.Properties.QueryDescription & " [" & pDataProvider.Request.Properties.Query & "]")
        Else
            Me.Text = BExAddInTexts.LocalQueryPropertiesOf(pDataProvider.Request.Properties.QueryDescription)
        End If
    End Sub

    ''' <summary>
    ''' All three tables are rebuilt on every call and the list boxes are rebound to them, so any
    ''' reordering not yet submitted is discarded. Each row holds the display text and then the
    ''' InfoObject.
    ''' </summary>
    Public Sub UpdateNavigationDisplay()
        Dim dimension As BExDimension

        pRows = New DataTable
        BuildDataTable(pRows)
        pSlicer = New DataTable
        BuildDataTable(pSlicer)
        pColumns = New DataTable
        BuildDataTable(pColumns)
        ' A dimension goes into the table of its axis, and a dimension on any other axis is left
        ' out. With technical names on, text "Region" and InfoObject "REG" show as "Region [REG]".
        For Each dimension In pDataProvider.Request.Dimensions
            If pTechnicalNames Then
                Select Case dimension.Axis
                    Case BExDimension.BExAxis.ColumnsAxis
                        pColumns.Rows.Add(dimension.Text & " [" & dimension.InfoObject & "]", dimension.InfoObject)
                    Case BExDimension.BExAxis.RowsAxis
                        pRows.Rows.Add(dimension.Text & " [" & dimension.InfoObject & "]", dimension.InfoObject)
                    Case BExDimension.BExAxis.SlicerAxis
                        pSlicer.Rows.Add(dimension.Text & " [" & dimension.InfoObject & "]", dimension.InfoObject)
                End Select
            Else
                Select Case dimension.Axis
                    Case BExDimension.BExAxis.ColumnsAxis
                        pColumns.Rows.Add(dimension.Text, dimension.InfoObject)
                    Case BExDimension.BExAxis.RowsAxis
                        pRows.Rows.Add(dimension.Text, dimension.InfoObject)
                    Case BExDimension.BExAxis.SlicerAxis
                        pSlicer.Rows.Add(dimension.Text, dimension.InfoObject)
                End Select
            End If
        Next
        ' AcceptChanges marks the freshly loaded rows as unchanged, so later edits to these tables
        ' register as changes against this state.
        pColumns.AcceptChanges()
        pRows.AcceptChanges()
        pSlicer.AcceptChanges()

        lbxColumns.DataSource = pColumns
        lbxRows.DataSource = pRows
        lbxSlicer.DataSource = pSlicer

        lbxColumns.Update()
        lbxRows.Update()
        lbxSlicer.Update()
    End Sub

    Public Sub UpdateUnivHierDisplay()
        Dim dimension As BExDimension
        Dim univHierColIndex As Integer
        Dim univHierRowIndex As Integer
        Dim itemCol As DataRow
        Dim itemRow As DataRow
        Dim cmbColDataTable As DataTable
        Dim cmbRowDataTable As DataTable
        Dim selectedIndexCol As Integer
        Dim selectedIndexRow As Integer

        ' Selections are captured first because replacing a combo's DataSource resets its
        ' selection.
        selectedIndexCol = cmbUniversalHierarchyColumns.SelectedIndex
        selectedIndexRow = cmbUniversalHierarchyRows.SelectedIndex

        cmbColDataTable = New DataTable
        cmbRowDataTable = New DataTable

        ' Each combo is bound to an empty table, and columns and rows are added afterwards. The
        ' Dimension column holds an Integer position rather than a dimension object.
        cmbUniversalHierarchyColumns.DataSource = cmbColDataTable
        cmbColDataTable.Columns.Add("Text").DataType = GetType(String)
        cmbColDataTable.Columns.Add("Dimension").DataType = GetType(Integer)
        cmbUniversalHierarchyColumns.DisplayMember = "Text"
        cmbUniversalHierarchyColumns.ValueMember = "Dimension"

        cmbUniversalHierarchyRows.DataSource = cmbRowDataTable
        cmbRowDataTable.Columns.Add("Text").DataType = GetType(String)
        cmbRowDataTable.Columns.Add("Dimension").DataType = GetType(Integer)
        cmbUniversalHierarchyRows.DisplayMember = "Text"
        cmbUniversalHierarchyRows.ValueMember = "Dimension"

        For Each dimension In pDataProvider.Request.Dimensions
            Select Case dimension.Axis
                Case BExDimension.BExAxis.ColumnsAxis
                    itemCol = cmbColDataTable.NewRow()

                    If pTechnicalNames Then
                        ' Unlike the navigation lists, the technical name follows the text here
                        ' with no space, as in "Region[REG]".
                        itemCol("Text") = dimension.Text & "[" & dimension.InfoObject & "]"
                    Else
                        itemCol("Text") = dimension.Text
                    End If
                    ' The stored value is the running position of the dimension on its axis,
                    ' counted from 1 in collection order as in SetPresentation. Example: two
                    ' column dimensions give 1 and 2.
                    univHierColIndex = univHierColIndex + 1
                    itemCol("Dimension") = univHierColIndex
                    cmbColDataTable.Rows.Add(itemCol)

                Case BExDimension.BExAxis.RowsAxis
                    itemRow = cmbRowDataTable.NewRow()

                    If pTechnicalNames Then
                        itemRow("Text") = dimension.Text & "[" & dimension.InfoObject & "]"
                    Else
                        itemRow("Text") = dimension.Text
                    End If

                    ' The row counter runs separately from the column counter, so the first row
                    ' dimension also gets 1.
                    univHierRowIndex = univHierRowIndex + 1
                    itemRow("Dimension") = univHierRowIndex
                    cmbRowDataTable.Rows.Add(itemRow)

            End Select
        Next

        ' A saved index is restored only if it still fits the rebuilt list. For example, index 2
        ' is dropped when only two column dimensions remain, leaving the combo's default
        ' selection.
        If (selectedIndexCol >= 0 AndAlso selectedIndexCol < cmbUniversalHierarchyColumns.Items.Count) Then
            cmbUniversalHierarchyColumns.SelectedIndex = selectedIndexCol    ' keeps compatibility to times before feature 1023149
        End If

        If (selectedIndexRow >= 0 AndAlso selectedIndexRow < cmbUniversalHierarchyRows.Items.Count) Then
            cmbUniversalHierarchyRows.SelectedIndex = selectedIndexRow    ' keeps compatibility to times before feature 1023149
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A menu entry that stores the dimension and the command it was created for, in public fields
    ''' beside its text.
    ''' </summary>
    Private Class DimensionMenuItem
        Inherits System.Windows.Forms.MenuItem

        ''' <summary>
        ''' The two commands an entry can stand for.
        ''' </summary>
        Public Enum BExCommand
            Properties
            SelectFilter
        End Enum

        Public pDimension As BExDimension
        Public pCommand As BExCommand

        ''' <summary>
        ''' Passes the text to the MenuItem base constructor and stores the dimension and command
        ''' unchanged.
        ''' </summary>
        Public Sub New(ByVal iDimension As BExDimension, ByVal iCommand As BExCommand, ByVal iText As String)
            MyBase.New(iText)
            pDimension = iDimension
            pCommand = iCommand
        End Sub
    End Class

    ''' <summary>
    ''' A plain holder grouping a list box, a dimension and an index. It has no logic, and its
    ''' fields start as Nothing and 0 until assigned.
    ''' </summary>
    Private Class DragContext
        Public ListBox As Windows.Forms.ListBox
        Public Dimension As BExDimension
        Public Index As Integer
    End Class
End Class
