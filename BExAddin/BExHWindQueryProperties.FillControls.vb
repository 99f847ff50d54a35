' Copies the settings of the data provider's query request (Request.Properties, Request.State and
' Request.Dimensions) into the controls of the query properties dialog. It covers the dimension
' lists per axis, currency conversion, presentation, display options and query metadata. Most
' lists are built as small DataTables with a display "Text" column and a value column, then bound
' through DisplayMember and ValueMember so a selection carries the underlying object or enum
' value. The form fields pDataProvider, pTechnicalNames, pCurrentTranslationName and pRows,
' pColumns and pSlicer are shared between these methods. SetAccessibilityNames reads the current
' combo selections, so it only names combos that have already been filled.
#Region "Imports"

Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.controls
Imports dramevel.bi.et.analyzer.helper
Imports dramevel.bi.et.common

#End Region

Partial Friend NotInheritable Class BExHWindQueryProperties
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Moves the selected dimension to the end of a list box whose DataSource is a DataTable, by
    ''' removing its row and appending a fresh row built from the dimension. For example, with rows
    ''' A, B, C and B selected (index 1), the table becomes A, C, B and index 2 is selected.
    ''' </summary>
    Private Sub MoveDimensionDownTotal(ByVal iListBox As System.Windows.Forms.ListBox)

        Dim lvwTable As DataTable = CType(iListBox.DataSource, DataTable)
        Dim lIndex As Integer = iListBox.SelectedIndex
        ' With no selection there is nothing to move, and the table is left untouched.
        If lIndex = -1 Then Exit Sub

        ' The dimension must be looked up before the row is removed, because SelectedValue comes
        ' from the currently selected row and changes once that row is gone.
        Dim lDimensionTo As BExDimension = pDataProvider.Request.Dimensions(iListBox.SelectedValue.ToString())
        lvwTable.Rows.RemoveAt(lIndex)

        Dim lNewRow As DataRow = lvwTable.NewRow()

        ' Name gets the InfoObject, which is the same key SetNavigation stores in each row's
        ' second column, so later moves can look the dimension up again.
        lNewRow("Name") = lDimensionTo.InfoObject

        ' With technical names on, the text becomes "Text[ InfoObject]".
        If pTechnicalNames = True Then
            lNewRow("Text") = lDimensionTo.Text & "[ " & lDimensionTo.InfoObject & "]"
        Else
            lNewRow("Text") = lDimensionTo.Text
        End If


        lvwTable.Rows.Add(lNewRow)
        ' Commits the removal and the addition so that no row is left in a pending Deleted or
        ' Added state after the reorder.
        lvwTable.AcceptChanges()

        ' The appended row is always last, so Count - 1 reselects the dimension that was just
        ' moved.
        iListBox.SelectedIndex = lvwTable.Rows.Count - 1

        iListBox.Update()
    End Sub

    ''' <summary>
    ''' Converting as defined in the query definition needs no target currency or translation, so
    ''' both combos and the consider-query-definition box are disabled.
    ''' </summary>
    Private Sub rdbConvertAsDefinedInQD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbConvertAsDefinedInQD.CheckedChanged
        cmbTranslations.Enabled = False
        cmbCurrencies.Enabled = False
        cbxConsiderQueryDefintion.Enabled = False
    End Sub

    ''' <summary>
    ''' A target currency needs both combos. The consider-query-definition box is offered only when
    ''' the currency availability is HasExceptionAggregation.
    ''' </summary>
    Private Sub rdbConvertToCurrency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbConvertToCurrency.CheckedChanged
        cmbTranslations.Enabled = True
        cmbCurrencies.Enabled = True
        If pDataProvider.Request.State.CurrencyAvailability = BExState.BExCurrencyAvailability.HasExceptionAggregation Then
            cbxConsiderQueryDefintion.Enabled = True
        Else
            cbxConsiderQueryDefintion.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Showing the original currency converts nothing, so the same three controls are disabled as
    ''' for the query-definition option.
    ''' </summary>
    Private Sub rdbShowOriginalCurrency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbShowOriginalCurrency.CheckedChanged
        cmbTranslations.Enabled = False
        cmbCurrencies.Enabled = False
        cbxConsiderQueryDefintion.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets screen-reader names and roles for the navigation buttons, the three axis lists, the
    ''' combo boxes and the technical-names toggle.
    ''' </summary>
    Public Sub SetAccessibilityNames()

        btnMoveColToRow.AccessibleName = BExAddInTexts.MoveSelectedDimensionFromColumnsToTheRows

        btnMoveRowToCol.AccessibleName = BExAddInTexts.MoveSelectedDimensionFromRowsToTheColumns
        btnMoveRowToSlicer.AccessibleName = BExAddInTexts.MoveSelectedDimensionFromRowsToTheFreeCharacteristics
        btnMoveSlicerToRow.AccessibleName = BExAddInTexts.MoveSelectedDimensionFromFreeCharateristicsToTheRows
        btnMoveDownColumns.AccessibleName = BExAddInTexts.MoveDownCol
        btnMoveUpColumns.AccessibleName = BExAddInTexts.MoveUpCol
        btnMoveDownRows.AccessibleName = BExAddInTexts.MoveDownRows
        btnMoveUpRows.AccessibleName = BExAddInTexts.MoveUpRows
        btnMoveDownSlicer.AccessibleName = BExAddInTexts.MoveDownFree
        btnMoveUpSlicer.AccessibleName = BExAddInTexts.MoveUpFree

        lbxColumns.AccessibleName = BExAddInTexts.Columns
        lbxColumns.AccessibleDescription = BExAddInTexts.Columns
        lbxColumns.AccessibleRole = Windows.Forms.AccessibleRole.List

        lbxRows.AccessibleName = BExAddInTexts.Rows
        lbxRows.AccessibleRole = Windows.Forms.AccessibleRole.List
        lbxRows.AccessibleDescription = BExAddInTexts.Rows

        lbxSlicer.AccessibleName = BExAddInTexts.Slicer
        lbxSlicer.AccessibleRole = Windows.Forms.AccessibleRole.List
        lbxSlicer.AccessibleDescription = BExAddInTexts.Slicer

        ' Each combo is named after the text of its selected item; a SelectedIndex of -1 (empty or
        ' unselected combo) leaves its accessible name unchanged.
        If Me.cmbTranslations.SelectedIndex >= 0 Then
            cmbTranslations.AccessibleName = Me.cmbTranslations.GetItemText(Me.cmbTranslations.Items(Me.cmbTranslations.SelectedIndex))
        End If
        If Me.cmbCurrencies.SelectedIndex >= 0 Then
            cmbCurrencies.AccessibleName = Me.cmbCurrencies.GetItemText(Me.cmbCurrencies.Items(Me.cmbCurrencies.SelectedIndex))
        End If

        If cmbUniversalHierarchyColumns.SelectedIndex >= 0 Then
            cmbUniversalHierarchyColumns.AccessibleName = Me.cmbUniversalHierarchyColumns.GetItemText(Me.cmbUniversalHierarchyColumns.Items(Me.cmbUniversalHierarchyColumns.SelectedIndex))
        End If
        If cmbUniversalHierarchyRows.SelectedIndex >= 0 Then
            cmbUniversalHierarchyRows.AccessibleName = Me.cmbUniversalHierarchyRows.GetItemText(Me.cmbUniversalHierarchyRows.Items(Me.cmbUniversalHierarchyRows.SelectedIndex))
        End If

        ' The toggle is named for the action it will perform, so while technical names are shown
        ' it reads as "do not display technical names".
        If pTechnicalNames = True Then
            btnTechnicalNames.AccessibleName = BExAddInTexts.DoNotDisplayTechnicalNames
        Else
            btnTechnicalNames.AccessibleName = BExAddInTexts.DisplayTechnicalNames
        End If


    End Sub

    ''' <summary>
    ''' Fills the currency tab: binds the currency and translation combos, preselects the request's
    ''' current currency and translation, and sets the three conversion radio buttons from the
    ''' translation type.
    ''' </summary>
    Private Sub SetCurrencyTranslations()

        Dim lCurrency As BExCurrencyTranslation.BExCurrency = Nothing
        Dim c, t As Integer


        ' Kept in a form field so the translation loop below can match entries by name against the
        ' request's current translation.
        pCurrentTranslationName = pDataProvider.Request.Properties.CurrencyTranslationName

        ' Without any available currency the whole tab is hidden and disabled, and the method
        ' returns before either combo is filled.
        If pDataProvider.Request.State.CurrencyAvailability = BExState.BExCurrencyAvailability.NoCurrencyAvailable Then

            Me.tbpCurrencyConversion.Visible = False
            Me.tbpCurrencyConversion.Enabled = False
            Exit Sub
        Else
            ' With a non-aggregated member the query-definition option is unavailable, so both its
            ' radio button and the consider box are disabled.
            If pDataProvider.Request.State.CurrencyAvailability = BExState.BExCurrencyAvailability.HasNonAggregatedMember Then
                rdbConvertAsDefinedInQD.Enabled = False
                cbxConsiderQueryDefintion.Enabled = False
            End If
            If pDataProvider.Request.Properties.ConsiderQueryDefinitonForCurrency Then
                Me.cbxConsiderQueryDefintion.Checked = True
            End If
        End If

        Dim lCurrencies As IEnumerable
        Dim lTranslations As IEnumerable
        Dim lCurrencyItem As BExCurrencyTranslation.BExCurrency

        Dim lDataTable As DataTable
        Dim lDataRow As DataRow

        lDataTable = New DataTable()
        lDataTable.Columns.Add("Text").DataType = GetType(System.String)
        lDataTable.Columns.Add("Currency").DataType = GetType(BExCurrencyTranslation.BExCurrency)

        lCurrencies = BExCurrencyTranslation.Currencies
        ' t counts positions and c records the position of the currency whose Name equals the
        ' request's CurrencyName. With currencies A, B, C and CurrencyName B, c ends at 1.
        For Each lCurrencyItem In lCurrencies
            lDataRow = lDataTable.NewRow()
            lDataRow("Text") = lCurrencyItem.Text
            lDataRow("Currency") = lCurrencyItem
            lDataTable.Rows.Add(lDataRow)
            If lCurrencyItem.Name = pDataProvider.Request.Properties.CurrencyName Then
                lCurrency = lCurrencyItem
                c = t
            End If
            t = t + 1
        Next

        Me.cmbCurrencies.DataSource = lDataTable
        Me.cmbCurrencies.DisplayMember = "Text"
        Me.cmbCurrencies.ValueMember = "Currency"
        ' When no currency matches, lCurrency stays Nothing and the combo keeps whatever selection
        ' the binding gave it.
        If Not lCurrency Is Nothing Then
            Me.cmbCurrencies.SelectedIndex = c
        End If
        ' The translations offered depend on the selected currency; an empty name is passed when
        ' no currency matched.
        If lCurrency Is Nothing Then
            lTranslations = BExCurrencyTranslation.Translations("")
        Else
            lTranslations = BExCurrencyTranslation.Translations(lCurrency.Name)
        End If
        lDataTable = New DataTable()
        lDataTable.Columns.Add("Text").DataType = GetType(System.String)
        lDataTable.Columns.Add("Translation").DataType = GetType(BExCurrencyTranslation.BExTranslation)

        If lCurrency Is Nothing Then
            lTranslations = BExCurrencyTranslation.Translations("")
        Else
            lTranslations = BExCurrencyTranslation.Translations(lCurrency.Name)
        End If

        Dim lTrans As BExCurrencyTranslation.BExTranslation = Nothing


        ' c and t swap roles here: c now counts translation positions and t receives the position
        ' of the translation matching pCurrentTranslationName.
        c = 0
        For Each Translation As BExCurrencyTranslation.BExTranslation In lTranslations
            lDataRow = lDataTable.NewRow()

            ' With technical names on, the entry reads "[Name] Text"; the bound Translation object
            ' is the same either way.
            If Me.pTechnicalNames = False Then
                lDataRow(0) = Translation.Text
            Else
                lDataRow(0) = "[" & Translation.Name & "] " & Translation.Text
            End If
            lDataRow(1) = Translation
            lDataTable.Rows.Add(lDataRow)
            If pCurrentTranslationName = Translation.Name Then
                t = c
                lTrans = Translation
            End If
            c = c + 1
        Next

        Me.cmbTranslations.DataSource = lDataTable
        Me.cmbTranslations.DisplayMember = "Text"
        Me.cmbTranslations.ValueMember = "Translation"
        ' t is only used when a translation matched, because otherwise it still holds the count
        ' left over from the currency loop.
        If Not lTrans Is Nothing Then
            Me.cmbTranslations.SelectedIndex = t
        End If

        ' Only NoConversion and CurrencyToCurrency set the radio buttons; any other translation
        ' type leaves them as they were.
        Select Case pDataProvider.Request.Properties.CurrencyTranslationType

            Case BExProperties.BExCurrencyTranslationType.NoConversion
                cmbTranslations.Enabled = False
                cmbCurrencies.Enabled = False
                ' Within NoConversion, the consider flag selects the query-definition option;
                ' otherwise the original currency is shown. In both cases the consider box is
                ' unchecked and disabled.
                If pDataProvider.Request.Properties.ConsiderQueryDefinitonForCurrency Then
                    rdbConvertAsDefinedInQD.Checked = True
                    rdbConvertToCurrency.Checked = False
                    rdbShowOriginalCurrency.Checked = False
                    cbxConsiderQueryDefintion.Checked = False
                    cbxConsiderQueryDefintion.Enabled = False
                Else
                    rdbConvertAsDefinedInQD.Checked = False
                    rdbConvertToCurrency.Checked = False
                    rdbShowOriginalCurrency.Checked = True
                    cbxConsiderQueryDefintion.Checked = False
                    cbxConsiderQueryDefintion.Enabled = False
                End If

            Case BExProperties.BExCurrencyTranslationType.CurrencyToCurrency
                ' For CurrencyToCurrency the consider box mirrors the request flag and stays
                ' enabled, and both combos are enabled after the branch.
                If pDataProvider.Request.Properties.ConsiderQueryDefinitonForCurrency Then
                    rdbConvertAsDefinedInQD.Checked = True
                    rdbConvertToCurrency.Checked = True
                    rdbShowOriginalCurrency.Checked = False
                    cbxConsiderQueryDefintion.Checked = True
                    cbxConsiderQueryDefintion.Enabled = True
                Else
                    rdbConvertAsDefinedInQD.Checked = False
                    rdbConvertToCurrency.Checked = True
                    rdbShowOriginalCurrency.Checked = False
                    cbxConsiderQueryDefintion.Enabled = True
                    cbxConsiderQueryDefintion.Checked = False
                End If
                cmbTranslations.Enabled = True
                cmbCurrencies.Enabled = True

        End Select
    End Sub

    ''' <summary>
    ''' Each check box gets its localized label and its checked state from the matching request
    ''' property.
    ''' </summary>
    Private Sub SetDisplayOptions()
        cbkDisplayDocumentsOnData.Text = BExAddInTexts.DisplayDocumentLinksOnData
        cbkDisplayDocumentsOnData.Checked = pDataProvider.Request.Properties.DisplayDocumentLinksOnData

        cbkDisplayDocumentsOnMasterData.Text = BExAddInTexts.DisplayDocumentLinksOnMasterData
        cbkDisplayDocumentsOnMasterData.Checked = pDataProvider.Request.Properties.DisplayDocumentLinksOnMasterData

        cbkDisplayDocumentsOnMetaData.Text = BExAddInTexts.DisplayDocumentLinksOnMetaData
        cbkDisplayDocumentsOnMetaData.Checked = pDataProvider.Request.Properties.DisplayDocumentLinksOnMetaData

        cbkDisplayScalingFactors.Text = BExAddInTexts.DisplayScalingFactors
        cbkDisplayScalingFactors.Checked = pDataProvider.Request.Properties.DisplayScalingFactor

        cbkSuppressRepeatedKeyValues.Text = BExAddInTexts.SuppressRepeatedKeyValues
        cbkSuppressRepeatedKeyValues.Checked = pDataProvider.Request.Properties.SuppressRepeatedKeyValues
    End Sub

    ''' <summary>
    ''' Assigns arrow images to the move buttons and fills the three axis lists with the request's
    ''' dimensions; any exception is reported through BExXMessage instead of being thrown.
    ''' </summary>
    Private Sub SetNavigation()
        Try
            ' The same image index is reused for the matching button on each list, so equivalent
            ' actions share an image; btnMoveColToRow is assigned twice with identical values.
            Me.btnMoveColToRow.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveColToRow.ImageIndex = 20
            Me.btnMoveRowToCol.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveRowToCol.ImageIndex = 19

            Me.btnMoveRowToSlicer.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveRowToSlicer.ImageIndex = 20
            Me.btnMoveSlicerToRow.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveSlicerToRow.ImageIndex = 19

            Me.btnMoveColToRow.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveColToRow.ImageIndex = 20

            Me.btnMoveDownColumns.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveDownColumns.ImageIndex = 18
            Me.btnMoveDownTotalColumns.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveDownTotalColumns.ImageIndex = 17
            Me.btnMoveUpColumns.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveUpColumns.ImageIndex = 22
            Me.btnMoveUpTotalColumns.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveUpTotalColumns.ImageIndex = 21

            Me.btnMoveDownRows.ImageList = BExSharedImageList.SmallImageList

            Me.btnMoveDownTotalRows.ImageIndex = 17
            Me.btnMoveDownTotalRows.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveDownRows.ImageIndex = 18
            Me.btnMoveUpRows.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveUpRows.ImageIndex = 22
            Me.btnMoveUpTotalRows.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveUpTotalRows.ImageIndex = 21

            Me.btnMoveDownSlicer.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveDownSlicer.ImageIndex = 18
            Me.btnMoveDownTotalSlicer.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveDownTotalSlicer.ImageIndex = 17
            Me.btnMoveUpSlicer.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveUpSlicer.ImageIndex = 22
            Me.btnMoveUpTotalSlicer.ImageList = BExSharedImageList.SmallImageList
            Me.btnMoveUpTotalSlicer.ImageIndex = 21

            ' Without dimensions the navigation tab is hidden and the method returns before pRows,
            ' pSlicer and pColumns are created.
            If pDataProvider.Request.Dimensions.Count = 0 Then
                'with no dimension you can't use this tab
                Me.tbpNavigationState.Visible = False
                Exit Sub
            End If

            ' BuildDataTable prepares each table; the rows below are added positionally as {Text,
            ' InfoObject}, so its column order must match that layout.
            pRows = New DataTable()
            BuildDataTable(pRows)
            pSlicer = New DataTable()
            BuildDataTable(pSlicer)
            pColumns = New DataTable()
            BuildDataTable(pColumns)

            Dim lDimension As BExDimension
            For Each lDimension In pDataProvider.Request.Dimensions
                ' Only the COLUMNS, ROWS and FREE_CHARS axes are listed; a dimension on any other
                ' axis appears in none of the lists.
                Select Case lDimension.Axis
                    Case BExDimension.BExAxis.COLUMNS
                        pColumns.Rows.Add(New Object() {lDimension.Text, lDimension.InfoObject})
                    Case BExDimension.BExAxis.ROWS
                        pRows.Rows.Add(New Object() {lDimension.Text, lDimension.InfoObject})
                    Case BExDimension.BExAxis.FREE_CHARS
                        pSlicer.Rows.Add(New Object() {lDimension.Text, lDimension.InfoObject})
                End Select
            Next

            ' BuildDataGrid prepares each list box before its DataSource is assigned.
            BuildDataGrid(Me.lbxColumns)

            Me.lbxColumns.DataSource = pColumns

            BuildDataGrid(Me.lbxRows)

            Me.lbxRows.DataSource = pRows

            BuildDataGrid(Me.lbxSlicer)

            Me.lbxSlicer.DataSource = pSlicer

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Sets the OLAP/tabular radio buttons and fills the universal-hierarchy combos with the column
    ''' and row dimensions, each paired with its 1-based position on its axis.
    ''' </summary>
    Private Sub SetPresentation()
        Dim lUniversalHierarchyColumns As DataTable = New DataTable()
        Dim lUniversalHierarchyRows As DataTable = New DataTable()
        Dim lDimension As BExDimension
        Dim lDataRow As DataRow
        Dim i, x As Integer

        ' Only the Tabular list format checks the tabular radio button; every other format checks
        ' the OLAP view.
        If pDataProvider.Request.Properties.ListFormat = BExProperties.BExListFormat.Tabular Then
            rdbOlapView.Checked = False
            rdbTabularView.Checked = True
        Else
            rdbOlapView.Checked = True
            rdbTabularView.Checked = False
        End If

        lUniversalHierarchyColumns.Columns.Add("Text").DataType = GetType(System.String)
        lUniversalHierarchyColumns.Columns.Add("Dimension").DataType = GetType(System.Int32)
        lUniversalHierarchyRows.Columns.Add("Text").DataType = GetType(System.String)
        lUniversalHierarchyRows.Columns.Add("Dimension").DataType = GetType(System.Int32)
        ' The tables are bound while still empty; rows added afterwards appear in the combos
        ' through the binding.
        Me.cmbUniversalHierarchyColumns.DataSource = lUniversalHierarchyColumns
        Me.cmbUniversalHierarchyRows.DataSource = lUniversalHierarchyRows
        Me.cmbUniversalHierarchyColumns.DisplayMember = "Text"
        Me.cmbUniversalHierarchyColumns.ValueMember = "Dimension"
        Me.cmbUniversalHierarchyRows.ValueMember = "Dimension"
        Me.cmbUniversalHierarchyRows.DisplayMember = "Text"


        ' i and x start at 0 and count positions separately per axis. For dimensions Col A, Row B,
        ' Col C, the columns combo holds A=1 and C=2, and the rows combo holds B=1.
        For Each lDimension In pDataProvider.Request.Dimensions
            Select Case lDimension.Axis
                Case BExDimension.BExAxis.COLUMNS
                    i = i + 1
                    lDataRow = lUniversalHierarchyColumns.NewRow
                    lDataRow("Text") = lDimension.Text
                    lDataRow("Dimension") = i
                    lUniversalHierarchyColumns.Rows.Add(lDataRow)
                Case BExDimension.BExAxis.ROWS
                    x = x + 1
                    lDataRow = lUniversalHierarchyRows.NewRow()
                    lDataRow("Text") = lDimension.Text
                    lDataRow("Dimension") = x
                    lUniversalHierarchyRows.Rows.Add(lDataRow)
            End Select

        Next
        ' The check boxes come from the request flags and do not depend on whether a combo has any
        ' entries.
        chkUniversalHierarchyRows.Checked = pDataProvider.Request.Properties.UniversalHierarchyOnRows
        chkUniversalHierarchyColumns.Checked = pDataProvider.Request.Properties.UniversalHierarchyOnColumns
    End Sub

    ''' <summary>
    ''' Fills four combos (result position on rows and on columns, sign display, zero display), each
    ''' with a table of localized text and enum value. Each combo is then selected by the request's
    ''' current enum value.
    ''' </summary>
    Private Sub SetPresentationOptions()

        ' result position
        Dim lDataRow As DataRow
        Dim lDataTable As DataTable
        lDataTable = New DataTable()
        lDataTable.Columns.Add("Text").DataType = GetType(System.String)
        lDataTable.Columns.Add("ResultPositionRows").DataType = GetType(BExProperties.BExResultPositionRows)

        ' DisplayMember and ValueMember are set before binding, and the rows are added after
        ' binding, which the bound combo picks up.
        Me.cmbResultPositionRows.DisplayMember = "Text"
        Me.cmbResultPositionRows.ValueMember = "ResultPositionRows"
        Me.cmbResultPositionRows.DataSource = lDataTable
        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.Left
        lDataRow("ResultPositionRows") = BExProperties.BExResultPositionRows.ResultInTree
        lDataTable.Rows.Add(lDataRow)

        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.Right
        lDataRow("ResultPositionRows") = BExProperties.BExResultPositionRows.ResultInTextColumn
        lDataTable.Rows.Add(lDataRow)

        ' Selecting by SelectedValue matches the enum stored in the value column rather than a
        ' position in the list.
        Me.cmbResultPositionRows.SelectedValue = pDataProvider.Request.Properties.ResultPositionRows

        lDataTable = New DataTable()
        lDataTable.Columns.Add("Text").DataType = GetType(System.String)
        lDataTable.Columns.Add("ResultPositionColumns").DataType = GetType(BExProperties.BExResultPositionColumns)

        Me.cmbResultPositionColumns.DisplayMember = "Text"
        Me.cmbResultPositionColumns.ValueMember = "ResultPositionColumns"
        Me.cmbResultPositionColumns.DataSource = lDataTable
        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.Bottom
        lDataRow("ResultPositionColumns") = BExProperties.BExResultPositionColumns.ResultInLine
        lDataTable.Rows.Add(lDataRow)

        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.Top
        lDataRow("ResultPositionColumns") = BExProperties.BExResultPositionColumns.ResultInHeading
        lDataTable.Rows.Add(lDataRow)

        Me.cmbResultPositionColumns.SelectedValue = pDataProvider.Request.Properties.ResultPositionColumns

        ' Signdisplay
        lDataTable = New DataTable()
        lDataTable.Columns.Add("Text").DataType = GetType(System.String)
        lDataTable.Columns.Add("Sign").DataType = GetType(BExProperties.BExSignPresentation)

        Me.cmbSignDisplay.DisplayMember = "Text"
        Me.cmbSignDisplay.ValueMember = "Sign"
        Me.cmbSignDisplay.DataSource = lDataTable
        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.SignDisplayAfter
        lDataRow("Sign") = BExProperties.BExSignPresentation.PostFix
        lDataTable.Rows.Add(lDataRow)
        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.SignDisplayBefore
        lDataRow("Sign") = BExProperties.BExSignPresentation.PreFix
        lDataTable.Rows.Add(lDataRow)
        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.SignDisplayBrackets
        lDataRow("Sign") = BExProperties.BExSignPresentation.Bracket
        lDataTable.Rows.Add(lDataRow)
        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.SignDisplayDefault
        lDataRow("Sign") = BExProperties.BExSignPresentation.NoSign
        lDataTable.Rows.Add(lDataRow)

        Me.cmbSignDisplay.SelectedValue = pDataProvider.Request.Properties.SignPresentation

        ' zerodisplay
        lDataTable = New DataTable()
        lDataTable.Columns.Add("Text").DataType = GetType(System.String)
        lDataTable.Columns.Add("ZeroDisplay").DataType = GetType(BExProperties.BExZeroPresentation)

        Me.cmbZeroDisplay.DisplayMember = "Text"
        Me.cmbZeroDisplay.ValueMember = "ZeroDisplay"
        Me.cmbZeroDisplay.DataSource = lDataTable
        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.Display
        lDataRow("ZeroDisplay") = BExProperties.BExZeroPresentation.Value
        lDataTable.Rows.Add(lDataRow)

        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.DoNotDisplay
        lDataRow("ZeroDisplay") = BExProperties.BExZeroPresentation.Hidden
        lDataTable.Rows.Add(lDataRow)

        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.DisplayWithoutUnit
        lDataRow("ZeroDisplay") = BExProperties.BExZeroPresentation.ValueNoUnit
        lDataTable.Rows.Add(lDataRow)

        lDataRow = lDataTable.NewRow()
        lDataRow("Text") = BExAddInTexts.DisplayAs
        lDataRow("ZeroDisplay") = BExProperties.BExZeroPresentation.TextFromUser
        lDataTable.Rows.Add(lDataRow)

        Me.cmbZeroDisplay.SelectedValue = pDataProvider.Request.Properties.ZeroPresentation

        ' The text box is only disabled here when the mode is not TextFromUser; it is never
        ' enabled by this method.
        If pDataProvider.Request.Properties.ZeroPresentation <> BExProperties.BExZeroPresentation.TextFromUser Then
            tbxZeroPresentation.Enabled = False
        End If

        ' The zero text is filled in whatever the mode, so a stored text is kept even when the box
        ' is disabled.
        Me.tbxZeroPresentation.Text = pDataProvider.Request.Properties.ZeroText
    End Sub

    ''' <summary>
    ''' Shows the query's modification time, last modifier and author, and sets the editable check
    ''' box from the request's input mode.
    ''' </summary>
    Private Sub SetProperties()
        Me.tbxChangedAt.Text = pDataProvider.Request.Properties.QueryModifiedTime
        Me.tbxLastChangedBy.Text = pDataProvider.Request.Properties.QueryModifier
        Me.tbxOwner.Text = pDataProvider.Request.Properties.QueryAuthor

        ' The box is checked only in Input mode; every other mode leaves it unchecked.
        If pDataProvider.Request.State.Input = BExState.BExInputMode.Input Then
            Me.chkEditable.Checked = True
        Else
            Me.chkEditable.Checked = False
        End If

        ' In Constant mode the box is disabled so the editable setting cannot be changed; all
        ' other modes allow it.
        If pDataProvider.Request.State.Input = BExState.BExInputMode.Constant Then
            Me.chkEditable.Enabled = False
        Else
            Me.chkEditable.Enabled = True
        End If
    End Sub
#End Region

End Class
