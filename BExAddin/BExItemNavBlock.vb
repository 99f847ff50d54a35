' Shows the dimensions of the assigned data provider's request as a navigation block on a
' worksheet. Each dimension gets a caption cell and, optionally, clickable icon shapes for moving
' it between axes and filtering, plus a filter-text cell. Dimensions are listed one per row, or
' several per row when DisplayStyle is on. SetAttributes loads the layout flags and GetAttributes
' writes them back in the same "X"/empty form. RenderData clears the previous output and calls
' RenderInternal for each dimension; its helpers record which cell holds which dimension in
' pDimensionContent, oInfoObjectLocation and pCellTypeAddress. Double clicks, drag and drop and
' icon clicks later read those maps, change the request's navigation state, then refresh through
' FrontendUpdate and Render.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.selector
Imports dramevel.bi.et.selector.api

Public Class BExItemNavBlock
    Inherits BExExcelItem

    Private WithEvents pDragAndDropProcessor As BExDragAndDropProcessor

    ''' <summary>
    ''' Address of the display range from the last RenderData pass, so the next RenderClearOldRange
    ''' can blank what was drawn before even if the item range has moved since.
    ''' </summary>
    Private pOldRangeAddress As String
    ''' <summary>
    ''' Set from the AUTOFIT attribute. It gates the AutoFit handler and SetAutofitRange, and when
    ''' off it makes the drill icons be forced to 10 by 10 points.
    ''' </summary>
    Private pAutoFit As Boolean
    ''' <summary>
    ''' List of cell addresses built during rendering, each prefixed with BExConnect.ListSeparator.
    ''' SetAutofitRange strips the leading separator and uses the list as the autofit range when
    ''' DisplayStyle is on.
    ''' </summary>
    Private pAutofitAddress As String
    ''' <summary>
    ''' True lays dimensions out side by side, pNumOfDimsPerRow to a row. False lists them down the
    ''' first column with a clip-area window.
    ''' </summary>
    Private pDisplayStyle As Boolean
    Private pDisplayFilterTexts As Boolean
    Private pDisplayIcons As Boolean
    Private pAllowNavigation As Boolean
    Private pDisplayDimOnColumns As Boolean
    Private pDisplayDimOnRows As Boolean
    Private pDisplayDimOnSlicer As Boolean
    ''' <summary>
    ''' Dimensions per row in DisplayStyle layout. SetAttributes forces it to 0 whenever
    ''' DisplayStyle is off, which RecordCount relies on.
    ''' </summary>
    Private pNumOfDimsPerRow As Integer
    ''' <summary>
    ''' Explicit InfoObject names to show, read by integer index 0 to Count-1. When it is empty,
    ''' RenderData shows every request dimension that IsDisplayable accepts.
    ''' </summary>
    Private pDisplayDimensions As IDictionary

    ''' <summary>
    ''' Maps a caption cell's sheet coordinates (X = column, Y = row) to its BExDimension.
    ''' RenderData builds a fresh table on each pass, and OnDoubleClick uses it to tell caption
    ''' cells from other cells.
    ''' </summary>
    Private pDimensionContent As IDictionary
    ''' <summary>
    ''' Incremented once for every request dimension visited in the all-dimensions branch of
    ''' RenderData, displayable or not.
    ''' </summary>
    Private pRecordCount As Integer

    ''' <summary>
    ''' CUSTOM style puts each dimension's filter icons and filter text on the row below its
    ''' caption, so a vertical block uses two rows per dimension.
    ''' </summary>
    Private pCustomStyle As Boolean

    ''' <summary>
    ''' Cell address string to CellTypeAddress, filled by SetCellTypeAddress. OnDrag looks up the
    ''' dragged cell's address here to tell a filter-text drag from a caption drag.
    ''' </summary>
    Private pCellTypeAddress As IDictionary

    ''' <summary>
    ''' Kinds of cell a navigation block writes. The only value this class records through
    ''' SetCellTypeAddress is FilterText.
    ''' </summary>
    Friend Enum CellType As Integer
        CharacteristicCaption = 0
        Icons = 1
        FilterText = 2
    End Enum

    ''' <summary>
    ''' Value stored in pCellTypeAddress. The table is keyed only by Address, so WorkbookName and
    ''' WorksheetName are informational.
    ''' </summary>
    Friend Structure CellTypeAddress
        Friend CellType As CellType
        Friend Address As String
        Friend WorkbookName As String
        Friend WorksheetName As String
    End Structure

    Friend ReadOnly Property AllowNavigation() As Boolean
        Get
            Return pAllowNavigation
        End Get
    End Property
    ''' <summary>
    ''' Autofit is reported as disabled when the first column or first row of the item range is
    ''' hidden. A NullReferenceException from a missing Range also yields False instead of
    ''' propagating.
    ''' </summary>
    Public Overrides ReadOnly Property AutoFitEnabled() As Boolean
        Get
            Try
                If Range.Columns(1).hidden = True Then Return False
                If Range.Rows(1).hidden = True Then Return False
            Catch ex As NullReferenceException
                ' Range is Nothing
                Return False
            End Try


            Return pAutoFit

        End Get
    End Property

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.NavigationBlockDrill)
        End Get
    End Property
    ''' <summary>
    ''' Builds the list of entries the properties dialog can offer, in the order added. The array is
    ''' rebuilt on every read.
    ''' </summary>
    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Dim lAL As New System.Collections.ArrayList

            lAL.Add(BExItemContextMenu.BExEntries.Back)
            lAL.Add(BExItemContextMenu.BExEntries.BackToStart)

            lAL.Add(BExItemContextMenu.BExEntries.Properties)

            lAL.Add(BExItemContextMenu.BExEntries.SelectFilterValue)

            lAL.Add(BExItemContextMenu.BExEntries.DrillDown)
            lAL.Add(BExItemContextMenu.BExEntries.QueryProperties)
            lAL.Add(BExItemContextMenu.BExEntries.RemoveDrillDown)
            lAL.Add(BExItemContextMenu.BExEntries.RemoveFilter)

            lAL.Add(BExItemContextMenu.BExEntries.DrillDown)
            lAL.Add(BExItemContextMenu.BExEntries.DrillAcross)


            Return CType(lAL.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())
        End Get
    End Property
    ''' <summary>
    ''' A new properties dialog bound to this item is created on each read, so callers get no shared
    ''' form instance.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertiesForm() As Form
        Get
            Return New BExItemNavBlockProperties(Me)
        End Get
    End Property

    ''' <summary>
    ''' In Full clip mode on the Y axis the item's own range is replaced by the range the clip area
    ''' actually displayed. Later lookups through Me.Range then cover exactly the rendered cells.
    ''' </summary>
    Private Sub AdjustItemRange()
        If oClipArea.ClipModeY = BExClipArea.ClipMode.Full Then
            Me.RangeAddress = CType(oClipArea.DisplayRange.Address, String)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the application-wide AutoFit event for every item, so the pAutoFit check keeps
    ''' columns of blocks without autofit untouched.
    ''' </summary>
    Private Sub AutoFit() Handles oBExApplication.AutoFit
        If Not pAutoFit Then

            Exit Sub

        End If
        Try
            Dim lRange As Object = Me.Range(Worksheet.Name, oRangeAddress)
            ' Column 1 holds captions. Column 2 holds icons when icons are shown, so it is fitted
            ' only in that case. Nothing is fitted when filter texts are hidden.
            If pDisplayFilterTexts Then
                If pDisplayIcons Then
                    Me.Range(Worksheet.Name, oRangeAddress).Columns(1).AutoFit()
                    Me.Range(Worksheet.Name, oRangeAddress).Columns(2).AutoFit()
                Else
                    Me.Range(Worksheet.Name, oRangeAddress).Columns(1).AutoFit()
                End If
            End If
            ' Column 2 gets wrap text whenever autofit is on, whatever the display flags.
            Me.Range(Worksheet.Name, oRangeAddress).Columns(2).wraptext = True
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Width of the block in columns. Example: DisplayStyle with 3 dims per row and filter texts
    ''' gives offset 1, so 3 * 2 + 3 - 1 = 8. The same without filter texts gives 3 * 1 + 2 = 5. In
    ''' vertical classic style with icons it is 2 (texts) or 1 (no texts); without icons it is 1 or
    ''' 0. Vertical custom style leaves the function value at 0.
    ''' </summary>
    Friend Overrides Function ColumnCount() As Integer
        Dim leftColumnOffset As Integer
        If pDisplayFilterTexts Then
            leftColumnOffset = 1
        Else
            leftColumnOffset = 2
        End If
        If pDisplayStyle Then
            ColumnCount = pNumOfDimsPerRow * (3 - leftColumnOffset) + pNumOfDimsPerRow - 1
        Else
            If Not pCustomStyle Then
                If pDisplayIcons Then
                    ColumnCount = 3 - leftColumnOffset
                Else
                    ColumnCount = 3 - leftColumnOffset - 1
                End If
            End If
        End If
        Return ColumnCount
    End Function


    ''' <summary>
    ''' SetDefaultProperties runs before the clip area and tables are created. pDimensionContent is
    ''' created only by RenderData.
    ''' </summary>
    Public Sub New()
        Call SetDefaultProperties()
        oClipArea = New BExClipArea(Me)
        pDisplayDimensions = New Hashtable()
        pCellTypeAddress = New Hashtable()
    End Sub

    ''' <summary>
    ''' Writes each selector selection under a 1-based index, five entries per selection. For
    ''' example, the second selection's low value is stored as FILTER_VALUE_LOW_EXT, 2.
    ''' </summary>
    Private Sub CopySelectionToParameter(ByVal lSelector As BExSelectorDialog.SelUIDialog, ByRef iParameter As api.BExParameter)
        Dim lCounter As Integer = 0
        Dim lFullSelectedValue As ISelFullSelectedValue
        For Each lFullSelectedValue In lSelector.Selections
            lCounter += 1
            iParameter.Add("FILTER_IOBJNM", lCounter, lFullSelectedValue.InfoObjectName)
            iParameter.Add("FILTER_VALUE_LOW_EXT", lCounter, lFullSelectedValue.ValueLowExt)
            iParameter.Add("FILTER_VALUE_HIGH_EXT", lCounter, lFullSelectedValue.ValueHighExt)
            iParameter.Add("FILTER_OPERATOR", lCounter, lFullSelectedValue.ValueOperator)
            iParameter.Add("FILTER_SIGN", lCounter, lFullSelectedValue.ValueSign)
        Next
    End Sub

    ''' <summary>
    ''' The base item is set up first. Data is rendered only outside design mode, where RenderData
    ''' would exit early anyway.
    ''' </summary>
    Protected Overloads Overrides Sub Create(ByVal iParameter As api.BExParameter)
        Call MyBase.Create(iParameter)
        If BExMenu.DesignMode = False Then Call RenderData(False)
    End Sub

    ''' <summary>
    ''' Called on every right click before the menu is built, so these visibilities are reset each
    ''' time the menu opens.
    ''' </summary>
    Protected Overrides Sub CreateStandardContextMenu()
        Me(BExItemContextMenu.BExEntries.Back) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.BackToStart) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.Properties) = BExItemContextMenu.BExVisibility.Always

        Me(BExItemContextMenu.BExEntries.DrillDown) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.RemoveDrillDown) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.DrillAcross) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.QueryProperties) = BExItemContextMenu.BExVisibility.Always

        Me(BExItemContextMenu.BExEntries.SelectFilterValue) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.RemoveFilter) = BExItemContextMenu.BExVisibility.Always

        Me(BExItemContextMenu.BExEntries.SortEnhanced) = BExItemContextMenu.BExVisibility.Always
    End Sub
    ''' <summary>
    ''' Serializes the item for saving: base attributes first, then the clip area, then this block's
    ''' settings. Boolean flags become "X" or an empty value. SetAttributes reads an empty value
    ''' back as False and a missing attribute as True for most flags.
    ''' </summary>
    Protected Overrides Function GetAttributes() As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp()
        Dim lDeSerAttributes As New ArrayList()
        Dim lDeSerProp As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp
        lDeSerAttributes.AddRange(MyBase.GetAttributes())
        oClipArea.GetAttributes(lDeSerAttributes)

        lDeSerProp.Name = "AUTOFIT"
        If pAutoFit Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "DISPLAY_STYLE"
        If pDisplayStyle Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "NUMBER_OF_DIMS_PER_ROW"
        lDeSerProp.Value = pNumOfDimsPerRow.ToString()
        lDeSerAttributes.Add(lDeSerProp)

        ' Only "CUSTOM" is recognized by SetAttributes; any other value, including CLASSIC, reads
        ' back as classic style.
        lDeSerProp.Name = "NAV_BLOCK_STYLE"

        If pCustomStyle Then
            lDeSerProp.Value = "CUSTOM"
        Else
            lDeSerProp.Value = "CLASSIC"
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "DISPLAY_FILTER_TEXTS"
        If pDisplayFilterTexts Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "DISPLAY_ICONS"
        If pDisplayIcons Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "ALLOW_NAVIGATION"
        If pAllowNavigation Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "DISPLAY_DIMS_ON_COLUMNS"
        If pDisplayDimOnColumns Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "DISPLAY_DIMS_ON_ROWS"
        If pDisplayDimOnRows Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        lDeSerProp.Name = "DISPLAY_DIMS_ON_SLICER"
        If pDisplayDimOnSlicer Then
            lDeSerProp.Value = "X"
        Else
            lDeSerProp.Value = ""
        End If
        lDeSerAttributes.Add(lDeSerProp)

        Dim i As Integer
        Dim lInfoObject As String
        ' One DISPLAY_DIMENSIONS entry per configured name, each with Index i, so the order 0 to
        ' Count-1 is kept across save and load.
        For i = 0 To pDisplayDimensions.Count - 1
            lInfoObject = CType(pDisplayDimensions.Item(i), String)
            lDeSerProp.Name = "DISPLAY_DIMENSIONS"
            lDeSerProp.Value = lInfoObject
            lDeSerProp.Index = i
            lDeSerAttributes.Add(lDeSerProp)
        Next


        Return CType(lDeSerAttributes.ToArray(GetType(dramevel.bi.et.analyzer.api.BExDeSer_ItemProp)), dramevel.bi.et.analyzer.api.BExDeSer_ItemProp())

    End Function


    ''' <summary>
    ''' Creates the icon whose click moves the dimension to the slicer. OnIconClickThreaded tells
    ''' icons apart by comparing the shape Id with the same image file names used here, so the image
    ''' chosen decides the action. The command carries the dimension's InfoObject.
    ''' </summary>
    Private Function GetDrillUpShape(ByVal iCommand As String) As BExShape
        Dim lShape As BExShape = BExShape.CreateShapeFromFile(iCommand, Worksheet, BExSharedImageList.FileName(BExSharedImageList.BExImage.CBDrillDownDefault), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.MoveAndSize)
        ' Without autofit, the shape is briefly made free floating so that setting a 10 by 10 size
        ' is not tied to cell size. A COMException while resizing is ignored, and placement goes
        ' back to MoveAndSize so the icon follows its cell.
        If Not pAutoFit Then
            ' add icon polymorphic
            lShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
            Try
                lShape.Control.Width = 10
                lShape.Control.Height = 10
            Catch e As COMException
            End Try
            lShape.Control.Placement = BExShape.BExShapePlacement.MoveAndSize
        End If
        lShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
        ' Shapes are kept in oShapeList so ClearShapes can remove them on the next render and on
        ' dispose.
        oShapeList.Add(lShape)
        ' Without navigation rights the icon is still drawn but has no click handler, so clicking
        ' it does nothing here.
        If pAllowNavigation Then
            AddHandler lShape.Clicked, AddressOf OnIconClick
        End If
        Return lShape
    End Function

    ''' <summary>
    ''' Creates the icon whose click expands the dimension onto the row axis, sized the same way as
    ''' the slicer icon.
    ''' </summary>
    Private Function GetDrillRowShape(ByVal iCommand As String) As BExShape
        Dim lShape As BExShape = BExShape.CreateShapeFromFile(iCommand, Worksheet, BExSharedImageList.FileName(BExSharedImageList.BExImage.NavigationBlockDrillRows), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.MoveAndSize)
        lShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
        If Not pAutoFit Then
            lShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
            Try
                lShape.Control.Height = 10
                lShape.Control.Width = 10
            Catch e As COMException
            End Try
            lShape.Control.Placement = BExShape.BExShapePlacement.MoveAndSize
        End If
        oShapeList.Add(lShape)
        If pAllowNavigation Then
            AddHandler lShape.Clicked, AddressOf OnIconClick
        End If
        Return lShape
    End Function

    ''' <summary>
    ''' Creates the icon whose click expands the dimension onto the column axis.
    ''' </summary>
    Private Function GetDrillColumnShape(ByVal iCommand As String) As BExShape
        Dim lShape As BExShape = BExShape.CreateShapeFromFile(iCommand, Worksheet, BExSharedImageList.FileName(BExSharedImageList.BExImage.NavigationBlockDrillColumns), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.MoveAndSize)
        lShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
        If Not pAutoFit Then
            lShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
            Try
                lShape.Control.Height = 10
                lShape.Control.Width = 10
            Catch e As COMException
            End Try
            lShape.Control.Placement = BExShape.BExShapePlacement.MoveAndSize
        End If
        oShapeList.Add(lShape)
        If pAllowNavigation Then
            AddHandler lShape.Clicked, AddressOf OnIconClick
        End If
        Return lShape
    End Function

    ''' <summary>
    ''' Creates the filter icon. A click opens a value selector for the dimension named in the
    ''' command. It is not resized, whatever pAutoFit is.
    ''' </summary>
    Private Function GetFilterShape(ByVal iCommand As String) As BExShape
        Dim lShape As BExShape = BExShape.CreateShapeFromFile(iCommand, Worksheet, BExSharedImageList.FileName(BExSharedImageList.BExImage.FilterIcon), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.MoveAndSize)
        lShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
        oShapeList.Add(lShape)
        If pAllowNavigation Then
            AddHandler lShape.Clicked, AddressOf OnIconClick
        End If
        Return lShape
    End Function

    ''' <summary>
    ''' Creates the icon that removes the dimension's filter. RenderFilterIcons adds it only while
    ''' the dimension has an active selection.
    ''' </summary>
    Private Function GetUndoFilterShape(ByVal iCommand As String) As BExShape
        Dim lShape As BExShape = BExShape.CreateShapeFromFile(iCommand, Worksheet, BExSharedImageList.FileName(BExSharedImageList.BExImage.UndoFilter), Me, "DesignIconClicked", "", "", False, BExShape.BExShapePlacement.MoveAndSize)
        lShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
        oShapeList.Add(lShape)
        If pAllowNavigation Then
            AddHandler lShape.Clicked, AddressOf OnIconClick
        End If
        Return lShape
    End Function

    ''' <summary>
    ''' True when the dimension's axis is one of the axes enabled by the DISPLAY_DIMS_ON_* flags. A
    ''' dimension on any other axis, or with all flags off, is not displayed.
    ''' </summary>
    Private Function IsDisplayable(ByVal iDimension As dramevel.bi.et.analyzer.api.BExDimension) As Boolean
        Dim lDisplayable As Boolean
        If pDisplayDimOnColumns Then
            If iDimension.Axis = dramevel.bi.et.analyzer.api.BExDimension.BExAxis.Columns Then lDisplayable = True
        End If
        If pDisplayDimOnRows Then
            If iDimension.Axis = dramevel.bi.et.analyzer.api.BExDimension.BExAxis.Rows Then lDisplayable = True
        End If
        If pDisplayDimOnSlicer Then
            If iDimension.Axis = dramevel.bi.et.analyzer.api.BExDimension.BExAxis.Slicer Then lDisplayable = True
        End If
        Return lDisplayable
    End Function


    ''' <summary>
    ''' Range drawn by the previous render. Callers must check pOldRangeAddress for Nothing first,
    ''' as RenderClearOldRange does.
    ''' </summary>
    Protected ReadOnly Property OldDataRange() As Object
        Get
            OldDataRange = Range(Worksheet.Name, pOldRangeAddress)
        End Get
    End Property

    ''' <summary>
    ''' Handles icon clicks. It first restores server state through BExMenu.Refresh if none exists,
    ''' and does nothing when not connected. It then dispatches on the image file name stored in the
    ''' shape Id. Drill and undo-filter actions apply to every target data provider, so linked
    ''' providers change together.
    ''' </summary>
    Protected Overrides Sub OnIconClickThreaded(ByVal iShape As BExShape)
        Try
            Dim lCommand As String = iShape.Command
            Dim lId As String = iShape.Id
            If Application.ServerStateExists = False Then BExMenu.Refresh()
            If dramevel.bi.et.Communication.CommunicationFactory.Connected = False Then Return
            If lId = BExSharedImageList.FileName(BExSharedImageList.BExImage.NavigationBlockDrillColumns) Then
                Dim lDataProvider As BExDataProvider
                For Each lDataProvider In TargetDataProviders
                    lDataProvider.Request.Dimensions.Item(lCommand).Expand(BExDimension.BExAxis.Columns)
                Next
            ElseIf lId = BExSharedImageList.FileName(BExSharedImageList.BExImage.NavigationBlockDrillRows) Then
                ' Call DrillDown
                Dim lDataProvider As BExDataProvider
                For Each lDataProvider In TargetDataProviders
                    lDataProvider.Request.Dimensions.Item(lCommand).Expand(BExDimension.BExAxis.Rows)
                Next

            ElseIf lId = BExSharedImageList.FileName(BExSharedImageList.BExImage.CBDrillDownDefault) Then
                Dim lDataProvider As BExDataProvider
                For Each lDataProvider In TargetDataProviders
                    lDataProvider.Request.Dimensions.Item(lCommand).Expand(BExDimension.BExAxis.Slicer)
                Next
            ElseIf lId = BExSharedImageList.FileName(BExSharedImageList.BExImage.FilterIcon) Then
                ' The selector dialog path is used when there are several target providers and
                ' this item's provider is one of them. Only the low value of the first selection
                ' is then applied as a filter to each target.
                If (TargetDataProviders.Count > 1 And Me.TargetDataProvider(Me.DataProvider.Name) IsNot Nothing) Then
                    Dim lParameter As api.BExParameter = New api.BExParameter()

                    Dim lSelector As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.SELC_CALLED_FROM_ANALYZER, lCommand)

                    lSelector.SelectionObject.SessionHandle = Me.DataProvider.Request.Handle
                    lSelector.SelectionObject.ReadMode = SELTReadMode.SELC_READMODE_DIALOG

                    Dim mySelectorDialog As BExSelectorDialog.SelUIDialog = New BExSelectorDialog.SelUIDialog()
                    mySelectorDialog.SelectorContext = lSelector

                    If True = mySelectorDialog.ShowSelector() Then

                        CopySelectionToParameter(mySelectorDialog, lParameter)

                        Dim lChosenMember As String = lParameter.Item("FILTER_VALUE_LOW_EXT", 1)
                        For Each lDataProvider As BExDataProvider In TargetDataProviders
                            lDataProvider.Request.Dimensions.Item(lCommand).Filters.SetFilterValue(lChosenMember)
                        Next

                    End If


                Else
                    ' Single-provider case: the dimension's own selector is opened and applies the
                    ' filter itself.
                    Me.DataProvider.Request.Dimensions(lCommand).Filters.InvokeSelector()
                End If
            ElseIf lId = BExSharedImageList.FileName(BExSharedImageList.BExImage.UndoFilter) Then
                Dim lDataProvider As BExDataProvider
                For Each lDataProvider In TargetDataProviders
                    lDataProvider.Request.Dimensions.Item(lCommand).Filters.RemoveFilter()
                Next
                ' Call Undo Filterselection
            End If
            ' Only FrontendUpdate runs here. A lost connection is rethrown for the caller; other
            ' errors are reported as messages.
            Application.FrontendUpdate(False, False)
        Catch e As BExApplication.BExConnectionLostException
            Throw e
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Double clicks outside this item are ignored. Inside it, the click is always cancelled when
    ''' navigation is off, there is no connection or there is no server state. Otherwise it is
    ''' cancelled only when the selection lies wholly within the item.
    ''' </summary>
    Private Sub OnDoubleClick(ByVal iSheetName As String, ByVal iAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.DoubleClick
        Dim lPoint As Point
        Dim lDimension As BExDimension

        Try
            If IntersectsWith(Range(iSheetName, iAddress), Me.Range) Then
                If AllowNavigation = False Then
                    cCancel = True
                    Exit Sub
                End If
                If dramevel.bi.et.Communication.CommunicationFactory.Connected = False Then
                    cCancel = True
                    Exit Sub
                End If
                If Application.ServerStateExists = False Then
                    cCancel = True
                    Exit Sub
                End If

                If IsSubSet(Range, Range(iSheetName, iAddress)) Then
                    ' The two offsets cancel out, so lPoint is the clicked cell's own sheet column
                    ' and row. Example: item at column 3 row 5, click at column 4 row 7 gives
                    ' offsets 2 and 3, and lPoint = (4, 7). This matches the keys
                    ' WriteDimensionIntoRange puts into pDimensionContent.
                    Dim lOffsetColumn As Integer = Range(iSheetName, iAddress).Column - Range.Column + 1
                    Dim lOffsetRow As Integer = Range(iSheetName, iAddress).Row - Range.Row + 1
                    lPoint.X = Range.Column + lOffsetColumn - 1
                    lPoint.Y = Range.Row + lOffsetRow - 1

                    If pDimensionContent.Contains(lPoint) Then

                        lDimension = CType(pDimensionContent.Item(lPoint), BExDimension)

                        ' Structure dimensions open the local formula dialog. Other caption cells
                        ' start a background task that moves the dimension to another axis and
                        ' re-renders.
                        If lDimension.IsStructure Then
                            Dim mDialog = New BExHWindLocalFormula(lDimension, Nothing)
                            mDialog.ShowDialog()
                        Else
                            Dim exTask As BExThreads.BExExecuter = New ExpandAndRenderExcecuter(lDimension)
                            BExThreads.Execute(exTask)

                        End If

                    Else


                        ' Not a caption cell, so the dimension is looked up from the cell address,
                        ' for example an icon or filter-text cell. Its filter selector is then
                        ' opened. If no dimension is found, the NullReferenceException handler
                        ' traces the error and restores the cursor.
                        lDimension = Me.GetInfoObjectFromLocation(Me.Application.Workbook.Name, iSheetName, iAddress)

                        ' Cursor is set to 2 for the selector call and reset to -4143 afterwards,
                        ' including in the NullReferenceException handler.
                        BExConnect.ExcelApplication.Cursor = 2
                        lDimension.Filters.InvokeSelector()

                        Application.FrontendUpdate(False, False)
                        Application.Render()
                        BExConnect.ExcelApplication.Cursor = -4143

                    End If
                    cCancel = True

                End If
            End If
        Catch ex As NullReferenceException
            System.Diagnostics.Trace.WriteLine("BExItemNavBlock.DoubleClick: " & ex.Message)
            BExConnect.ExcelApplication.Cursor = -4143
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a drag that starts in this block. The dimension is resolved from the cell address.
    ''' If none is found, SetDataChanged is called and Item stays unset, so OnDrop will ignore the
    ''' drop.
    ''' </summary>
    Protected Overrides Sub OnDrag(ByVal iDropSource As BExDragAndDropProcessor.BExDropSource)
        Dim lPoint As Point
        Dim lLeftTopRange As Object
        lLeftTopRange = Range(iDropSource.SheetName, iDropSource.RangeAddress)
        lPoint.X = lLeftTopRange.Column()
        lPoint.Y = lLeftTopRange.Row()

        lPoint = GetItemCoordinates(lPoint.X, lPoint.Y)

        iDropSource.Dimension = GetInfoObjectFromLocation(Me.Application.Workbook.Name, iDropSource.SheetName, iDropSource.RangeAddress)
        If iDropSource.Dimension Is Nothing Then
            Call SetDataChanged()
            Return
        End If

        ' A drag is treated as a caption drag unless its start address was registered as a
        ' filter-text cell. The address string must match the form RenderFilterTexts stored.
        iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicCaption
        If Me.pCellTypeAddress.Contains(iDropSource.RangeAddress) Then
            iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.FilterText
        End If
        iDropSource.Item = Me
    End Sub
    ''' <summary>
    ''' Accepts drops only from items bound to a data provider with the same name. Dropped values or
    ''' structure members become filter values of the source dimension. A caption dropped onto
    ''' another dimension's cell swaps the two InfoObjects in the request. Only a handled drop
    ''' triggers update and render.
    ''' </summary>
    Protected Overrides Sub OnDrop(ByVal iTargetRange As Object, ByVal iDropSource As BExDragAndDropProcessor.BExDropSource, ByRef cHandled As Boolean)
        Dim lMulti As Boolean

        If iDropSource Is Nothing Then Exit Sub
        If iDropSource.Item Is Nothing Then Exit Sub
        If DataProvider.Name <> iDropSource.Item.DataProvider.Name Then Exit Sub
        Select Case iDropSource.DragDropSourceType
            Case BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicValues
                ' SetFilterValues receives False when more than one value was dropped and True for
                ' a single value.
                If iDropSource.Values.Count > 1 Then
                    lMulti = False
                Else
                    lMulti = True
                End If
                iDropSource.Dimension.Filters.SetFilterValues(iDropSource.Values, lMulti)
                cHandled = True
            Case BExDragAndDropProcessor.BExDragDropSourceType.StructureMember
                If iDropSource.Values.Count > 1 Then
                    lMulti = False
                Else
                    lMulti = True
                End If
                iDropSource.Dimension.Filters.SetFilterValues(iDropSource.Values, lMulti)
                cHandled = True
            Case BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicCaption
                Dim lPoint As Point
                Dim lTargetPoint As Point
                Dim lTargetDimension As BExDimension
                lPoint.X = iTargetRange.Column()
                lPoint.Y = iTargetRange.Row()

                lTargetPoint = GetItemCoordinates(lPoint.X, lPoint.Y)

                lTargetDimension = GetInfoObjectFromLocation( _
                Application.Workbook.Name, CStr(iTargetRange.Parent.Name), CStr(iTargetRange.Address))

                If Not lTargetDimension Is Nothing Then
                    ' The exchange is done on the target dimension's request, using the InfoObject
                    ' names of the target and of the dragged dimension.
                    lTargetDimension.Request.Dimensions.Exchange(lTargetDimension.InfoObject, iDropSource.Dimension.InfoObject)

                    cHandled = True
                End If
            Case Else
        End Select
        If cHandled = True Then
            Application.FrontendUpdate(False, False)
            Application.Render()
        End If
    End Sub
    ''' <summary>
    ''' A drop outside any target works as a removal. A dragged caption sends its dimension to the
    ''' slicer at position 0; a dragged filter text clears that dimension's filter. COM errors are
    ''' only traced.
    ''' </summary>
    Friend Overrides Sub OnDropNoTarget(ByVal iDragDropSource As BExDragAndDropProcessor.BExDropSource, ByVal iTargetSheetName As String, ByVal iTargetRangeAddress As String)
        Try
            Select Case iDragDropSource.DragDropSourceType
                Case BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicCaption
                    If iDragDropSource.Dimension Is Nothing = False Then
                        iDragDropSource.Dimension.SetNavigationState(BExDimension.BExAxis.Slicer, 0)

                        Application.FrontendUpdate(False, False)
                        Application.Render()
                    End If
                Case BExDragAndDropProcessor.BExDragDropSourceType.FilterText
                    If iDragDropSource.Dimension Is Nothing = False Then

                        iDragDropSource.Dimension.Filters.RemoveFilter()

                        Application.FrontendUpdate(False, False)
                        Application.Render()
                    End If
                Case Else
            End Select
        Catch e As System.Runtime.InteropServices.COMException
            System.Diagnostics.Trace.WriteLine("BexNavBlock.DropNoTarget: " & e.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Number of rows the block needs, or 0 without a request. Example: 5 configured dimensions
    ''' with 2 per row gives Ceiling(2.5) = 3. With no per-row setting it gives 5 classic or 10
    ''' custom. Without configured names, every request dimension counts, including ones
    ''' IsDisplayable would skip.
    ''' </summary>
    Friend Overrides Function RecordCount() As Integer
        If Me.DataProvider.Request Is Nothing Then
            Return 0
        End If

        If pDisplayDimensions.Count > 0 Then
            If pNumOfDimsPerRow > 0 Then
                Return CType(Math.Ceiling(CType(pDisplayDimensions.Count, Double) / CType(pNumOfDimsPerRow, Double)), Integer)
            Else
                If Not pCustomStyle Then
                    Return pDisplayDimensions.Count
                Else
                    Return pDisplayDimensions.Count * 2
                End If
            End If
        Else
            If pNumOfDimsPerRow > 0 Then
                If Not pCustomStyle Then
                    Return CType(Math.Ceiling(CType(Me.DataProvider.Request.Dimensions.Count, Double) / CType(pNumOfDimsPerRow, Double)), Integer)
                Else
                    Return CType(Math.Ceiling(CType(Me.DataProvider.Request.Dimensions.Count, Double) / CType(pNumOfDimsPerRow, Double)) * 2, Integer)
                End If
            Else
                If Not pCustomStyle Then
                    Return Me.DataProvider.Request.Dimensions.Count
                Else
                    Return Me.DataProvider.Request.Dimensions.Count * 2
                End If

            End If
        End If

    End Function

    ''' <summary>
    ''' Places the two axis-move icons at 2 and 15 points from the left of the icon cell. Each
    ''' dimension gets icons only for the axes it is not on. Structures get no slicer icon. If a
    ''' picture cannot be added, the remaining icons for that dimension are skipped and the failure
    ''' is traced.
    ''' </summary>
    Private Sub RenderAxisIcons(ByVal iDimension As BExDimension, ByVal iPoint As Point)
        If iDimension Is Nothing Then Exit Sub
        If Not pDisplayIcons Then Exit Sub

        Select Case iDimension.Axis
            Case BExDimension.BExAxis.Columns
                Try
                    Dim lRowDrill As BExShape = GetDrillRowShape(iDimension.InfoObject)
                    lRowDrill.Left = iPoint.X + 2
                    lRowDrill.Top = iPoint.Y + 2
                    If Not iDimension.IsStructure Then
                        Dim lUpDrill As BExShape = GetDrillUpShape(iDimension.InfoObject)
                        lUpDrill.Left = iPoint.X + 15
                        lUpDrill.Top = iPoint.Y + 2
                    End If
                Catch ex As BExShape.FailedToAddPicture
                    System.Diagnostics.Trace.WriteLine("BExItemNavBlock:RenderAxisIcons: " & BExDimension.BExAxis.Columns.ToString())
                End Try
            Case BExDimension.BExAxis.Rows
                Try
                    If Not iDimension.IsStructure Then
                        Dim lUpDrill As BExShape = GetDrillUpShape(iDimension.InfoObject)
                        lUpDrill.Left = iPoint.X + 2
                        lUpDrill.Top = iPoint.Y + 2
                    End If
                    Dim lColumnDrill As BExShape = GetDrillColumnShape(iDimension.InfoObject)
                    lColumnDrill.Left = iPoint.X + 15
                    lColumnDrill.Top = iPoint.Y + 2
                Catch ex As BExShape.FailedToAddPicture
                    System.Diagnostics.Trace.WriteLine("BExItemNavBlock:RenderAxisIcons: " & BExDimension.BExAxis.Rows.ToString())
                End Try
            Case BExDimension.BExAxis.Slicer
                Try
                    Dim lRowDrill As BExShape = GetDrillRowShape(iDimension.InfoObject)
                    lRowDrill.Left = iPoint.X + 2
                    lRowDrill.Top = iPoint.Y + 2

                    Dim lColumnDrill As BExShape = GetDrillColumnShape(iDimension.InfoObject)
                    lColumnDrill.Left = iPoint.X + 15
                    lColumnDrill.Top = iPoint.Y + 2
                Catch ex As BExShape.FailedToAddPicture

                    System.Diagnostics.Trace.WriteLine("BExItemNavBlock:RenderAxisIcons: " & BExDimension.BExAxis.Slicer.ToString())
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Removes the previous output: the clip area's data range, the range from the last render, all
    ''' icon shapes, and the range behind the item's Excel name. Where Clear raises a COMException,
    ''' the cells are blanked by assigning an empty value instead.
    ''' </summary>
    Protected Overrides Sub RenderClearOldRange()
        If Not Me.Range Is Nothing Then
            Try
                oClipArea.DataRange.clear()
                oClipArea.RenderNoScrollBar()
            Catch e As COMException
                oClipArea.DataRange.Value = ""
            End Try
        End If
        If pOldRangeAddress Is Nothing = False Then
            Try
                OldDataRange.Clear()
            Catch e As COMException
                OldDataRange.Value = ""
            End Try
        End If
        ClearShapes()

        '--- Added for clearing NAME object which can block other items
        Try
            If ExcelName <> "" Then
                Dim lNameAddresse As String = CStr(Application.GetExcelValueForName(ExcelName))

                If lNameAddresse <> "" Then
                    ' The sheet part is dropped by taking the text after the last "!". For
                    ' example, Sheet1!$B$2:$D$9 becomes $B$2:$D$9. When there is no "!",
                    ' LastIndexOf returns -1 and the whole text is used. The result is cleared on
                    ' this item's worksheet.
                    If lNameAddresse.LastIndexOf("!") <> 0 Then
                        lNameAddresse = lNameAddresse.Substring(lNameAddresse.LastIndexOf("!") + 1)
                        Range(Worksheet.Name, lNameAddresse).Clear()
                    End If
                End If
            End If
        Catch e As COMException
            Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " & e.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing unless DataChanged is set. The cell maps are cleared before the design-mode
    ''' check, so they are empty after a design-mode call.
    ''' </summary>
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        If DataChanged = False Then Exit Sub
        Dim lRangeCommand As String
        Dim lColumnCounter As Integer
        Dim lRowCounter As Integer
        Dim lDimension As BExDimension
        Dim lDisplayable As Boolean

        oInfoObjectLocation.Clear()
        pCellTypeAddress.Clear()
        pAutofitAddress = ""
        Try

            pDimensionContent = New Hashtable()

            'Set defaults
            Dim lSheet As Object = Me.Worksheet
            Dim lSheetName As String = lSheet.Name
            Dim lWorkbookName As String = lSheet.parent.name

            If BExMenu.DesignMode = True Then
                Exit Sub
            End If
            Dim lRangeDestination As Object = Me.Range(lSheet.Name, oRangeAddress)

            ' Without a data provider the old output is cleared and a notice is written to the
            ' first cell. Without a range, the item removes itself from the application's items.
            If DataProvider Is Nothing Then
                MergeStyles(True)
                RenderClearOldRange()
                lRangeDestination.Cells(1, 1).Value = BExAddInTexts.NoDataProviderAssigned
                Exit Sub
            ElseIf Range Is Nothing Then
                Application.Items.Delete(Name)
                Exit Sub
            End If
            MergeStyles(True)
            RenderClearOldRange()
            lRangeCommand = lSheet.Application.Workbooks("BExAnalyzer.xla").Path & "\"
            Dim lLeftOffset As Integer
            ' The counter starts one step below zero, -1 classic or -2 custom, so the first
            ' displayed dimension lands on 0. In vertical layout the counter is the row index, and
            ' custom style steps by 2 to leave a filter row under each caption.
            If pCustomStyle = False Then
                lColumnCounter = -1
            Else
                lColumnCounter = -2
            End If
            If pDisplayDimensions.Count = 0 Then
                If Not DataProvider.Request Is Nothing Then
                    For Each lDimension In DataProvider.Request.Dimensions
                        lDisplayable = IsDisplayable(lDimension)
                        pRecordCount += 1
                        If lDisplayable Then
                            If (pCustomStyle = False) Then
                                lColumnCounter = lColumnCounter + 1
                            Else
                                lColumnCounter = lColumnCounter + 2
                            End If

                            ' In DisplayStyle the counter is the column slot. Example with 2 per
                            ' row: dimensions land at (0,0) and (1,0). The third raises the
                            ' counter to 2, but lLeftOffset equals 2, so it wraps to (0,1).
                            If pDisplayStyle Then
                                If lLeftOffset = pNumOfDimsPerRow Then
                                    lColumnCounter = 0
                                    lLeftOffset = 0
                                    lRowCounter = lRowCounter + 1
                                End If
                            End If

                            If Not lDimension Is Nothing Then
                                RenderInternal(lDimension, lColumnCounter, lRowCounter, lRangeDestination, lSheet, lSheetName, lWorkbookName)
                                lLeftOffset = lLeftOffset + 1
                            End If
                        End If
                    Next
                End If

            Else
                ' Configured names are rendered in stored order, whichever axis they are on. The
                ' axis flags are not applied here.
                For i As Integer = 0 To pDisplayDimensions.Count - 1
                    lDimension = DataProvider.Request.Dimensions.Item(CType(pDisplayDimensions.Item(i), String))
                    If (pCustomStyle = False) Then
                        lColumnCounter = lColumnCounter + 1
                    Else
                        lColumnCounter = lColumnCounter + 2
                    End If

                    If pDisplayStyle Then
                        If lLeftOffset = pNumOfDimsPerRow Then
                            lColumnCounter = 0
                            lLeftOffset = 0
                            lRowCounter = lRowCounter + 1
                        End If
                    End If

                    If Not lDimension Is Nothing Then
                        RenderInternal(lDimension, lColumnCounter, lRowCounter, lRangeDestination, lSheet, lSheetName, lWorkbookName)
                        lLeftOffset = lLeftOffset + 1
                    End If

                Next i
            End If

            'Render
            oClipArea.Render()

            ' Remembered after the clip area renders, so the next pass can clear this display
            ' range.
            pOldRangeAddress = oClipArea.DisplayRange.Address

            AdjustItemRange()
            SetAutofitRange()

            ' Name Assignment
            If Me.ExcelName <> "" Then
                ' The workbook name is pointed at the new range. Quotes in the sheet name are
                ' doubled, so a sheet named Bob's becomes 'Bob''s'!$A$1:$B$4.
                Application.SetNameAddress(Me.ExcelName, "='" & Worksheet.Name.Replace("'", "''") & "'!" & Me.RangeAddress)
            End If

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filter icons sit right of the two axis icons in classic style, at +30 and +45. In custom
    ''' style they start at the cell's left edge, at +0 and +15, because they share the row below
    ''' the caption. The undo icon appears only while a selection is active.
    ''' </summary>
    Private Sub RenderFilterIcons(ByVal iDimension As BExDimension, ByVal iPoint As Point)
        Dim lPageOffset As Integer
        If iDimension Is Nothing Then Exit Sub

        lPageOffset = iPoint.X
        If pDisplayIcons Then
            Try
                Dim lFilterShape As BExShape = GetFilterShape(iDimension.InfoObject)
                If Me.pCustomStyle = False Then
                    lFilterShape.Left = lPageOffset + 30
                Else
                    lFilterShape.Left = lPageOffset
                End If
                lFilterShape.Top = iPoint.Y + 2
                If iDimension.ActiveSelection Then
                    Dim lUndoShape As BExShape = GetUndoFilterShape(iDimension.InfoObject)
                    If Me.pCustomStyle = False Then
                        lUndoShape.Left = lPageOffset + 45
                    Else
                        lUndoShape.Left = lPageOffset + 15
                    End If
                    lUndoShape.Top = iPoint.Y + 2
                End If
            Catch ex As BExShape.FailedToAddPicture
                System.Diagnostics.Trace.WriteLine("BExItemNavBlock.RenderFilterIcons:1")
            End Try
        End If
    End Sub
    '
    'Name: GetRangePosition
    'Description: Gets the Range coordinates of the icons
    'Parameters:
    'iRowCounter = Counter from the data rows
    'iColumnCounter = Column counter
    'iRange = Range Object
    'iDisplayHorizontally = True if the information is displayed horizontally, False if the data is rendered vertically
    'Returns: Coordinates as a Point object
    Private Function GetRangePositionForIcons(ByVal iRowCounter As Integer, ByVal iColumnCounter As Integer, Optional ByVal iRange As Object = Nothing, Optional ByVal iDisplayHorizontally As Boolean = False) As Point
        If Not pDisplayIcons Then Exit Function
        Dim lRangeIcon As Object
        ' When the clip area is scrolled (Y1 > 0), the icon cell row is shifted up by Y1 and the
        ' horizontal column offset is not applied.
        If oClipArea.Y1 <= 0 Then
            If Not iDisplayHorizontally Then
                lRangeIcon = Me.Worksheet.Range(Me.Worksheet.Cells(iRange.Row + iRowCounter, iRange.column + 1), Me.Worksheet.Cells(iRange.Row + iRowCounter, iRange.column + 1))
            Else
                lRangeIcon = Me.Worksheet.Range(Me.Worksheet.Cells(iRange.Row + iRowCounter, iRange.column + 1 + iColumnCounter), Me.Worksheet.Cells(iRange.Row + iRowCounter, iRange.column + 1 + iColumnCounter))
            End If
        Else
            lRangeIcon = Me.Worksheet.Range(Me.Worksheet.Cells(iRange.Row + iRowCounter - oClipArea.Y1, iRange.column + 1), Me.Worksheet.Cells(iRange.Row + iRowCounter - oClipArea.Y1, iRange.column + 1))
        End If
        ' Each icon cell is set to width 12, and its address joins the autofit list used in
        ' DisplayStyle.
        Me.Application.SetColumnWidth(Me.Worksheet.Name, lRangeIcon.Address, 12)
        GetRangePositionForIcons.X = lRangeIcon.Left
        GetRangePositionForIcons.Y = lRangeIcon.Top
        pAutofitAddress = pAutofitAddress + BExConnect.ListSeparator & lRangeIcon.address
    End Function

    ''' <summary>
    ''' Lays out one dimension. In vertical layout iCounter is the row; in DisplayStyle iRowCounter
    ''' is the row and iCounter the slot. A slot spans lPositionNo + 1 columns: 3 with icons and
    ''' texts, 2 with only one of them, 1 with neither. For example, slot 2 with icons and texts
    ''' starts at column offset 2 + 2 * 2 = 6.
    ''' </summary>
    Private Sub RenderInternal(ByVal iDimension As BExDimension, ByVal iCounter As Integer, ByVal iRowCounter As Integer, ByVal iRange As Object, ByVal iSheet As Object, ByVal iSheetName As String, ByVal iWorkbookName As String)
        Dim lPositionNo As Integer
        Dim lPoint As Point
        If pDisplayFilterTexts Then
            lPositionNo = 2
        Else
            lPositionNo = 1
        End If
        If Not pDisplayStyle Then

            ' Vertical rows are drawn only inside the clip window [Y1, Y2). Y2 is doubled in
            ' custom style because each dimension uses two rows.
            Dim lHigherBound As Integer = oClipArea.Y2
            If pCustomStyle Then lHigherBound = lHigherBound * 2
            If iCounter >= oClipArea.Y1 And iCounter < lHigherBound Then

                'render characteristic
                WriteDimensionIntoRange(iCounter, 0, iDimension, iRange, iSheet, iSheetName, iWorkbookName, False)
                'render icons
                lPoint = GetRangePositionForIcons(iCounter, 0, iRange, False)
                RenderAxisIcons(iDimension, lPoint)
                ' Custom style moves the filter icons and filter text to the next row. iCounter is
                ' changed only locally, so the caller's counter is unaffected.
                If Me.pCustomStyle Then
                    lPoint = GetRangePositionForIcons(iCounter + 1, 0, iRange, False)
                    iCounter = iCounter + 1
                End If
                RenderFilterIcons(iDimension, lPoint)
                RenderFilterTexts(iCounter, 0, iDimension, iRange, iSheet, iSheetName, iWorkbookName, False)

            End If
        Else
            If Not pDisplayIcons Then
                If pDisplayFilterTexts Then
                    lPositionNo = 1
                Else
                    lPositionNo = 0
                End If
            End If
            'render characteristic
            WriteDimensionIntoRange(iRowCounter, iCounter + lPositionNo * iCounter, iDimension, iRange, iSheet, iSheetName, iWorkbookName, True)
            'render icons
            lPoint = GetRangePositionForIcons(iRowCounter, iCounter + lPositionNo * iCounter, iRange, True)
            RenderAxisIcons(iDimension, lPoint)
            RenderFilterIcons(iDimension, lPoint)
            RenderFilterTexts(iRowCounter, iCounter + lPositionNo * iCounter, iDimension, iRange, iSheet, iSheetName, iWorkbookName, True)
        End If
    End Sub

    ''' <summary>
    ''' Writes the dimension's filter text into the cell after the icon column. Without icons it
    ''' moves one column left into the icon column. In custom vertical style it goes in the caption
    ''' column on the row below. The cell is mapped to the InfoObject and marked as FilterText so
    ''' clicks and drags on it resolve to the dimension.
    ''' </summary>
    Private Sub RenderFilterTexts(ByVal iRowCounter As Integer, ByVal iColumnCounter As Integer, ByVal iDimension As BExDimension, ByVal iRange As Object, ByVal iSheet As Object, ByVal iSheetName As String, ByVal iWorkbookName As String, Optional ByVal iDisplayHorizontally As Boolean = False)
        Dim lRange As Object
        Dim lLeftOffset As Integer
        If pDisplayIcons Then
            lLeftOffset = 0
        Else
            lLeftOffset = 1
        End If
        Dim lPoint As Point
        If iDimension Is Nothing Then Exit Sub
        ' always write text into 1st column
        lPoint.X = iRange.Column()
        lPoint.Y = iRange.Row()

        If Me.pDisplayFilterTexts Then

            ' When scrolled, the row is shifted up by Y1 and the custom and horizontal column
            ' rules are not applied.
            If oClipArea.Y1 <= 0 Then
                If Not iDisplayHorizontally Then
                    If Me.pCustomStyle Then
                        lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X), iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X))
                    Else
                        lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + 2 - lLeftOffset), iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + 2 - lLeftOffset))
                    End If
                Else
                    lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + 2 + iColumnCounter - lLeftOffset), iSheet.Cells(lPoint.Y + iRowCounter, iRange.column + 2 + iColumnCounter - lLeftOffset))
                End If
            Else
                lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter - oClipArea.Y1, lPoint.X + 2 - lLeftOffset), iSheet.Cells(lPoint.Y + iRowCounter - oClipArea.Y1, lPoint.X + 2 - lLeftOffset))
            End If
            lRange.Value = iDimension.GetFilterText(100)
            BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, lRange.Address, "SAPBEXfilterItem")

            Me.SetAddress(lRange.Address, iDimension.InfoObject, iWorkbookName, iSheetName)
            Me.SetCellTypeAddress(lRange.Address, CellType.FilterText)
        End If

    End Sub


    ''' <summary>
    ''' Handles right clicks on the sheet. Menu visibilities are reset for every right click. The
    ''' block's own menu opens at the mouse position only when the clicked range lies wholly within
    ''' the item, and only then is Excel's default menu cancelled. Design mode shows the design
    ''' variant of the menu.
    ''' </summary>
    Public Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick

        CreateStandardContextMenu()

        Dim lMenu As BExItemNavBlockContextMenu
        Dim lMenuPositionX As Integer
        Dim lMenuPositionY As Integer


        If IsSubSet(Me.Range, Range(iSheetName, iRangeAddress)) Then
            Dim lOffsetColumn As Integer = Range(iSheetName, iRangeAddress).Column - Me.Range.Column + 1
            Dim lOffsetRow As Integer = Range(iSheetName, iRangeAddress).Row - Me.Range.Row + 1

            lMenuPositionX = Cursor.Position.X
            lMenuPositionY = Cursor.Position.Y


            lMenu = New BExItemNavBlockContextMenu(Me)
            If BExMenu.DesignMode = False Then
                lMenu.ShowContextMenu(Range(iSheetName, iRangeAddress).Areas, lMenuPositionX, lMenuPositionY)
            Else
                lMenu.ShowDesignContextMenu(Range(iSheetName, iRangeAddress).Areas, lMenuPositionX, lMenuPositionY)
            End If
            cCancel = True
        End If
    End Sub

    ''' <summary>
    ''' Registers a cell in oInfoObjectLocation, keyed by sheet name and address. The first
    ''' registration of a cell wins. RenderData clears the table before every pass.
    ''' </summary>
    Private Sub SetAddress(ByVal lAddress As String, ByVal lInfoObject As String, ByVal iWorkbookName As String, ByVal iSheetName As String)
        Dim lKeyAddress As InfoObjectLocation = New InfoObjectLocation
        lKeyAddress.WorksheetName = iSheetName
        lKeyAddress.RangeAddress = lAddress
        If Not Me.oInfoObjectLocation.Contains(lKeyAddress) Then
            Me.oInfoObjectLocation.Add(lKeyAddress, lInfoObject)
        End If
    End Sub

    ''' <summary>
    ''' Loads the settings written by GetAttributes. AUTOFIT, DISPLAY_STYLE and NAV_BLOCK_STYLE are
    ''' compared by value. The other flags count as False only when the attribute exists with an
    ''' empty value, so a missing attribute means True.
    ''' </summary>
    Protected Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
        MyBase.SetAttributes(iParameter)
        ' Autofit
        If iParameter.Item("AUTOFIT", 0) = "X" Then
            pAutoFit = True
        Else
            pAutoFit = False
        End If


        ' Turning DisplayStyle off also zeroes the per-row count, which RecordCount and RenderData
        ' treat as vertical layout.
        If iParameter.Item("DISPLAY_STYLE", 0) = "X" Then
            pDisplayStyle = True
        Else
            pDisplayStyle = False
            pNumOfDimsPerRow = 0
        End If

        If pDisplayStyle AndAlso iParameter.Item("NUMBER_OF_DIMS_PER_ROW", 0) <> "" Then
            ' CInt raises an exception if the stored count is not numeric.
            pNumOfDimsPerRow = CInt(iParameter.Item("NUMBER_OF_DIMS_PER_ROW", 0))
        Else
            pNumOfDimsPerRow = 0
        End If

        If iParameter.Item("NAV_BLOCK_STYLE", 0) = "CUSTOM" Then
            pCustomStyle = True
        Else
            pCustomStyle = False
        End If

        If iParameter.Exist("DISPLAY_FILTER_TEXTS", "") Then
            pDisplayFilterTexts = False
        Else
            pDisplayFilterTexts = True
        End If

        If Not iParameter.Exist("DISPLAY_ICONS", "") Then
            pDisplayIcons = True
        Else
            pDisplayIcons = False
        End If

        If Not iParameter.Exist("ALLOW_NAVIGATION", "") Then
            pAllowNavigation = True
        Else
            pAllowNavigation = False
        End If


        If Not iParameter.Exist("DISPLAY_DIMS_ON_COLUMNS", "") Then
            pDisplayDimOnColumns = True
        Else
            pDisplayDimOnColumns = False
        End If
        If Not iParameter.Exist("DISPLAY_DIMS_ON_ROWS", "") Then
            pDisplayDimOnRows = True
        Else
            pDisplayDimOnRows = False
        End If
        If Not iParameter.Exist("DISPLAY_DIMS_ON_SLICER", "") Then
            pDisplayDimOnSlicer = True
        Else
            pDisplayDimOnSlicer = False
        End If
        ' Replaces the configured dimension list with whatever the parameter holds under
        ' DISPLAY_DIMENSIONS.
        pDisplayDimensions = iParameter.ItemList("DISPLAY_DIMENSIONS")

        oClipArea.SetAttributes(iParameter)
    End Sub

    ''' <summary>
    ''' Chooses the cells autofit should act on. A hidden first column limits it to column 1.
    ''' Vertical layout uses columns 1 to 2 with texts and icons, and column 1 with texts only. With
    ''' neither, the previous address is kept. DisplayStyle uses the address list gathered while
    ''' rendering, minus its leading separator.
    ''' </summary>
    Private Sub SetAutofitRange()
        If Not pAutoFit Then Exit Sub
        Dim lRange As Object = Me.Range(Worksheet.Name, oRangeAddress)
        If lRange.columns(1).hidden = True Then

            oAutofitRangeAddress = Me.Range(Worksheet.name, lRange.Columns(1), lRange.Columns(1)).address
        Else
            If Not pDisplayStyle Then

                If pDisplayFilterTexts Then
                    If pDisplayIcons Then
                        oAutofitRangeAddress = Me.Range(Worksheet.name, lRange.columns(1), lRange.Columns(2)).Address
                    Else
                        oAutofitRangeAddress = Me.Range(Worksheet.name, lRange.Columns(1), lRange.Columns(1)).address
                    End If
                End If
            Else
                If pAutofitAddress.Length > 1 Then
                    pAutofitAddress = pAutofitAddress.Substring(1)
                    oAutofitRangeAddress = pAutofitAddress
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Records a cell's type keyed by its address string. An address already present keeps its
    ''' first type.
    ''' </summary>
    Private Sub SetCellTypeAddress(ByVal iAddress As String, ByVal iCellType As CellType)
        Dim lKey As CellTypeAddress = New CellTypeAddress
        lKey.WorkbookName = Application.Workbook.Name
        lKey.WorksheetName = Worksheet.Name
        lKey.Address = iAddress
        lKey.CellType = iCellType
        If pCellTypeAddress.Contains(iAddress) = False Then
            pCellTypeAddress.Add(iAddress, lKey)
        End If
    End Sub
    ''' <summary>
    ''' Writes the caption into column X, or X + iColumnCounter in DisplayStyle, on row Y +
    ''' iRowCounter, or Y + iRowCounter - Y1 when scrolled. It then styles the icon cell to its
    ''' right and maps both cells to the dimension. Hashtable.Add throws on a key already present,
    ''' so each caption cell can be written once per render pass.
    ''' </summary>
    Private Sub WriteDimensionIntoRange(ByVal iRowCounter As Integer, ByVal iColumnCounter As Integer, ByVal iDimension As BExDimension, ByVal iRange As Object, ByVal iSheet As Object, ByVal iSheetName As String, ByVal iWorkbookName As String, Optional ByVal iDisplayHorizontally As Boolean = False)
        Dim lRange As Object
        Dim lPoint As Point
        Dim lKeyPoint As Point
        ' always write text into 1st column
        lPoint.X = iRange.Column()
        lPoint.Y = iRange.Row()

        ' Sheet coordinates used as the pDimensionContent key, matching the point OnDoubleClick
        ' builds from the clicked cell.
        lKeyPoint = lPoint
        lKeyPoint.Y = lKeyPoint.Y + iRowCounter

        If oClipArea.Y1 <= 0 Then
            If Not iDisplayHorizontally Then
                lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X), iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X))
            Else
                lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + iColumnCounter), iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + iColumnCounter))
                lKeyPoint.X = lKeyPoint.X + iColumnCounter
            End If
        Else
            lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter - oClipArea.Y1, iRange.column), iSheet.Cells(lPoint.Y + iRowCounter - oClipArea.Y1, lPoint.X))
        End If

        If Not iDimension Is Nothing Then
            lRange.Value = iDimension.Text()
        End If
        pDimensionContent.Add(lKeyPoint, iDimension)

        ' A MissingMemberException while assigning the style is traced, and the cell keeps its
        ' text without the style.
        Try
            BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, lRange.Address, "SAPBEXchaText")
        Catch ex As System.MissingMemberException
            System.Diagnostics.Trace.WriteLine("BExItemNavBlock.WriteDimensionIntoRange: " & ex.Message)
        End Try
        If Not iDimension Is Nothing Then
            Me.SetAddress(lRange.Address, iDimension.InfoObject, iWorkbookName, iSheetName)
        End If
        pAutofitAddress = pAutofitAddress + BExConnect.ListSeparator & lRange.address
        ' The icon cell gets the filter style and the same InfoObject mapping, so double clicks
        ' and drags there resolve to the same dimension.
        If pDisplayIcons Then
            If oClipArea.Y1 <= 0 Then
                If Not iDisplayHorizontally Then
                    lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + 1), iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + 1))
                Else
                    lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + 1 + iColumnCounter), iSheet.Cells(lPoint.Y + iRowCounter, lPoint.X + 1 + iColumnCounter))
                End If
            Else
                lRange = iSheet.Range(iSheet.Cells(lPoint.Y + iRowCounter - oClipArea.Y1, lPoint.X + 1), iSheet.Cells(lPoint.Y + iRowCounter - oClipArea.Y1, lPoint.X + 1))
            End If
            BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, lRange.Address, "SAPBEXfilterItem")
            If Not iDimension Is Nothing Then
                Me.SetAddress(lRange.Address, iDimension.InfoObject, iWorkbookName, iSheetName)
            End If
        End If

    End Sub
#Region "IDisposable Methods"

    ''' <summary>
    ''' Shapes are removed before base disposal, while this item can still reach its worksheet.
    ''' </summary>
    Protected Overrides Sub OnDispose()
        Call ClearShapes()
        MyBase.OnDispose()
    End Sub
#End Region


    ''' <summary>
    ''' Background task started by a double click on a caption. A dimension on any axis other than
    ''' the slicer is expanded onto the slicer; one on the slicer goes to the rows. Then the
    ''' dimension's application is updated and rendered.
    ''' </summary>
    Friend Class ExpandAndRenderExcecuter
        Inherits BExThreads.BExExecuter

        Private pDimension As BExDimension

        Public Sub New(ByVal iDimension As BExDimension)
            pDimension = iDimension
        End Sub

        Public Overrides Sub Execute()
            Dim lDirection As BExDimension.BExAxis

            ' Cursor is set to 2 for the expand and redraw and reset to -4143 once rendering
            ' returns.
            BExConnect.ExcelApplication.Cursor = 2

            If pDimension.Axis <> BExDimension.BExAxis.Slicer Then
                lDirection = BExDimension.BExAxis.Slicer
            Else
                lDirection = BExDimension.BExAxis.Rows
            End If

            pDimension.Expand(lDirection)

            pDimension.Request.DataProvider.Application.FrontendUpdate(False, False)
            pDimension.Request.DataProvider.Application.Render()

            BExConnect.ExcelApplication.Cursor = -4143
        End Sub
    End Class
End Class
