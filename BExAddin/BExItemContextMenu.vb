' Builds and shows a right-click popup menu for a workbook item. Builder methods queue BExMenuItem
' definitions into pMenuDefList, each pairing a label and a visibility with an executer.
' CreateMenu turns that flat list into a nested WinForms menu, and GetCmd pops it up with
' TrackPopupMenu and maps the chosen command back to its definition. ShowContextMenu and
' ShowDesignContextMenu run the fixed order: Clear, build entries, CreateMenu and GetCmd, then run
' the chosen executer either directly or wrapped for execution plus rendering. Submenus are
' encoded by level: a caption raises pSubMenuHandle, and the entries queued after it with that
' level become its children. The nested executer classes bundle actions that need several calls,
' such as deleting a local formula and re-rendering.
Option Explicit On 

Imports dramevel.bi.et.analyzer.base
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.resources
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication
Imports System.Collections

Partial Public Class BExItemContextMenu
    Inherits ContextMenu

    ''' <summary>
    ''' static constants defining what entries are available in context menu
    ''' </summary>
    Public Enum BExVisibility
        ''' <summary>
        ''' a entry always shows up
        ''' </summary>
        Always
        ''' <summary>
        ''' a entry never shows up 
        ''' </summary>
        Never
    End Enum

#Region "entries in the context meny"
    ''' <summary>
    ''' list of complete entries into context menu
    ''' </summary>
    Public Enum BExEntries
        ''' <summary>
        ''' Values are fixed explicitly; the builders pass these members to
        ''' Item.ContextMenuEntryVisibility to decide per entry whether it is shown.
        ''' </summary>
        Back = 0
        BackToStart = 1
        ChangeException = 2
        CheckValue = 3
        CreateException = 4
        CurrencyConversion = 5
        DeleteException = 6
        DisplaySuccess = 7
        DisplayException = 8
        DisplayInformation = 9
        DisplayWarnings = 10
        DoNotDisplaySuccess = 11
        DoNotDisplayInformation = 12
        DoNotDisplayWarnings = 13
        DrillDown = 14
        DrillAcross = 15
        FilterAndDrillDown = 16
        Exchange = 17
        Jump = 18
        KeepFilter = 19
        KeepFilterOnAxis = 20
        Properties = 21
        QueryProperties = 22
        RemoveDrillDown = 23
        RemoveFilter = 24
        SelectFilterValue = 25
        Separator = 26
        SortSimple = 27
        SortEnhanced = 28
        SubmitValues = 29
        SwapAxes = 30
        ToggleConditionState = 31
        ToggleExceptionState = 32
        ExpandToLevel = 33
    End Enum
#End Region

#Region "Cell Type"
    ''' <summary>
    ''' specifies the position, a context menu item is related to
    ''' </summary>
    Public Enum Position
        Bottom
        Top
    End Enum

    Public Enum CellType
        All
        Attribute
        Caption
        Characteristic
        Data
        [Error]
        [Structure]
        Form
    End Enum

#End Region

    Const cCustom As String = "CUSTOM:"
#Region "entries in the context meny"
    Const cMenuBack As String = "BACK"
    Const cMenuProperties As String = "PROPERTIES"
    Const cMenuDrillDown As String = "DRILLDOWN"
    Const cMenuDrillAcross As String = "DRILLACROSS"
    Const cMenuDrillRemoveDrillDown As String = "REMOVEDRILLDOWN"
    Const cMenuSelectFilterValue As String = "SELECTFILTERVALUE"
#End Region


    ''' <summary>
    ''' The item this menu belongs to, set once by the constructor; every builder reads
    ''' DataProvider, Application and the per-entry visibility through it.
    ''' </summary>
    Public ReadOnly Property Item() As BExExcelItem
        Get
            Return pItem
        End Get
    End Property

    ''' <summary>
    ''' Maps an entry to its localized label. Six members have no case here (DeleteException,
    ''' DisplayException, Jump, Separator, ToggleConditionState and ExpandToLevel), so they fall to
    ''' the literal "NoTextAvailable".
    ''' </summary>
    Public Shared ReadOnly Property [Text](ByVal iEntry As BExItemContextMenu.BExEntries) As String
        Get
            Select Case iEntry
                Case BExItemContextMenu.BExEntries.Back
                    Return BExAddInTexts.Back
                Case BExItemContextMenu.BExEntries.BackToStart
                    Return BExAddInTexts.BackToStart
                Case BExItemContextMenu.BExEntries.ChangeException
                    Return BExAddInTexts.ChangeExceptionState
                Case BExItemContextMenu.BExEntries.CheckValue
                    Return BExAddInTexts.TransferValues
                Case BExItemContextMenu.BExEntries.CurrencyConversion
                    Return BExAddInTexts.CurrencyConversion
                Case BExItemContextMenu.BExEntries.DisplaySuccess
                    Return BExAddInTexts.DisplaySuccessMessages
                Case BExItemContextMenu.BExEntries.CreateException
                    Return BExAddInTexts.CreateException
                Case BExItemContextMenu.BExEntries.DisplayInformation
                    Return BExAddInTexts.DisplayInformation
                Case BExItemContextMenu.BExEntries.DisplayWarnings
                    Return BExAddInTexts.DisplayWarnings
                Case BExItemContextMenu.BExEntries.DoNotDisplaySuccess
                    Return BExAddInTexts.DoNotDisplaySuccessMessages
                Case BExItemContextMenu.BExEntries.DoNotDisplayInformation
                    Return BExAddInTexts.DoNotDisplayInformation
                Case BExItemContextMenu.BExEntries.DoNotDisplayWarnings
                    Return BExAddInTexts.DoNotDisplayWarnings
                Case BExItemContextMenu.BExEntries.DrillAcross
                    Return BExAddInTexts.DrillAcross
                Case BExItemContextMenu.BExEntries.DrillDown
                    Return BExAddInTexts.DrillDown("")
                Case BExItemContextMenu.BExEntries.Exchange
                    Return BExAddInTexts.ExchangeWith("")
                Case BExItemContextMenu.BExEntries.FilterAndDrillDown
                    Return BExAddInTexts.FilterAndDrillDown
                Case BExItemContextMenu.BExEntries.KeepFilter
                    ' The leading "&" marks the first letter of the label as the menu's keyboard
                    ' access key; AddMenuItemKeepFilterValues builds the same label.
                    Return "&" & BExAddInTexts.KeepFilterValue
                Case BExItemContextMenu.BExEntries.KeepFilterOnAxis
                    Return "&" & BExAddInTexts.KeepFilterValueOnAxis
                Case BExItemContextMenu.BExEntries.Properties
                    Return BExAddInTexts.PropertiesWithDots
                Case BExItemContextMenu.BExEntries.QueryProperties
                    Return BExAddInTexts.QueryProperties
                Case BExItemContextMenu.BExEntries.RemoveDrillDown
                    Return BExAddInTexts.RemoveDrillDown
                Case BExItemContextMenu.BExEntries.RemoveFilter
                    Return BExAddInTexts.RemoveFilter
                Case BExItemContextMenu.BExEntries.SelectFilterValue
                    Return BExAddInTexts.SelectFilterValue
                Case BExItemContextMenu.BExEntries.SortEnhanced
                    Return BExAddInTexts.SortEnhanced
                Case BExItemContextMenu.BExEntries.SortSimple
                    Return BExAddInTexts.SortSimple
                Case BExItemContextMenu.BExEntries.SubmitValues
                    Return BExAddInTexts.SaveValues
                Case BExItemContextMenu.BExEntries.SwapAxes
                    Return BExAddInTexts.SwapAxes
                Case BExItemContextMenu.BExEntries.ToggleExceptionState
                    Return BExAddInTexts.ToggleExceptionState
                Case Else
                    Return "NoTextAvailable"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True when the last entry that passed visibility was a real item, False after a separator.
    ''' AddSeparator reads it so two separators never follow each other.
    ''' </summary>
    Private pEntryExist As Boolean

    ''' <summary>
    ''' Every builder funnels through here. The item's Level is always overwritten: with the current
    ''' submenu number for children, or 0 for top-level entries and captions. So the level given to
    ''' the BExMenuItem constructor does not survive.
    ''' </summary>
    Private Function AddMenuItem(ByVal iMenuItem As BExMenuItem, ByVal iIsSubMenu As Boolean) As Boolean
        If iIsSubMenu Then
            iMenuItem.Level = pSubMenuHandle
        Else
            iMenuItem.Level = 0
        End If

        ' Entries whose visibility is Never are dropped entirely and leave pEntryExist unchanged.
        ' The Boolean result lets caption callers skip their children.
        If CheckVisibility(iMenuItem.Visibility) Then
            pMenuDefList.Add(iMenuItem)
            If iMenuItem.Text = "-" Then
                pEntryExist = False
            Else
                pEntryExist = True
            End If
            AddMenuItem = True
        Else
            AddMenuItem = False
        End If
    End Function
#Region "addMenuItem<xxxx>"
    ''' <summary>
    ''' Offers a new local formula on the given structure. Like most builders here, it adds nothing
    ''' when the item has no data provider.
    ''' </summary>
    Protected Sub AddMenuItemAddLocalFormula(ByVal iStructure As BExDimension)
        If Item.DataProvider IsNot Nothing Then
            Dim lExecuter As BExThreads.BExExecuter = New BExThreads.ProcessNewLocalFormulaExecuter(iStructure)
            AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.AddLocalFormula, 0, True), False)
        End If
    End Sub

    Protected Sub AddMenuItemConvertToFormula(ByVal iGrid As BExItemGrid)
        If (Item.DataProvider IsNot Nothing) Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessConvertToFormulaExecuter(iGrid)
            AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.ConvertToFormula, 0, True), False)
        End If
    End Sub

    Protected Sub AddMenuItemBack()
        If (Item.DataProvider IsNot Nothing) Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessBackExecuter(Item.DataProvider)
            ' The per-entry visibility comes back as BExItemContextMenu.BExVisibility and is
            ' converted to BExMenuItem.BExVisibility by its numeric value.
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.Back), BExMenuItem.BExVisibility), BExAddInTexts.Back, 0, True), False)
        End If
    End Sub

    Protected Sub AddMenuItemBackToStart()
        If (Item.DataProvider IsNot Nothing) Then
            Dim lExecuter As BExThreads.BExExecuter
            ' Reset works on the data provider's request rather than on the provider itself,
            ' unlike Back above.
            lExecuter = New BExThreads.ProcessResetExecuter(Item.DataProvider.Request)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.BackToStart), BExMenuItem.BExVisibility), BExAddInTexts.BackToStart, 0, True), False)
        End If
    End Sub

    ''' <summary>
    ''' Adds a submenu header with no executer and returns whether it was shown. Callers add
    ''' children with iIsSubMenu True only afterwards, so the children take the pSubMenuHandle value
    ''' this call just raised.
    ''' </summary>
    Private Function AddMenuItemCaption(ByVal iText As String, ByVal iEntry As BExItemContextMenu.BExEntries) As Boolean
        Dim lVisibility As BExItemContextMenu.BExVisibility

        ' Separators reuse this method but do not open a submenu, so only real captions get a new
        ' number. Clear does not reset the counter; it only needs to differ from earlier captions
        ' within one build.
        If iText <> "-" Then
            pSubMenuHandle = pSubMenuHandle + 1
        End If

        If iEntry = BExItemContextMenu.BExEntries.Separator Then
            lVisibility = BExItemContextMenu.BExVisibility.Always
        Else
            lVisibility = Item.ContextMenuEntryVisibility(iEntry) 'in case of a seperator the visibility depends on the neighbour entries
        End If

        AddMenuItemCaption = AddMenuItem(New BExMenuItem(Nothing, CType(Item.ContextMenuEntryVisibility(iEntry), BExMenuItem.BExVisibility), iText, pSubMenuHandle, True), False)
    End Function

    ''' <summary>
    ''' Opens the properties dialogue for a single cell and is always visible, independent of the
    ''' per-entry settings.
    ''' </summary>
    Protected Sub AddMenuItemCellPropertiesDialouge(ByVal iCell As BExCell)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessCellPropertiesDialogueExecuter(iCell)
        AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.PropertiesWithDots, 0, True), False)
    End Sub

    Protected Sub AddMenuItemChangeLocalFormula(ByVal iMember As BExMember)
        If (Item.DataProvider IsNot Nothing) Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessChangeLocalFormulaExecuter(iMember)
            AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.Change(iMember.Text), 0, True), False)
        End If
    End Sub

    ''' <summary>
    ''' Structures get no characteristic properties entry; only real characteristics do.
    ''' </summary>
    Protected Sub AddMenuItemCharacteristicPropertiesDialouge(ByVal iDimension As BExDimension)
        If Not iDimension.IsStructure Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessCharacteristicPropertiesDialogueExecuter(iDimension)
            AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.PropertiesWithDots, 0, True), False)
        End If
    End Sub

    ''' <summary>
    ''' Labelled with the transfer-values text and shown according to the CheckValue entry setting.
    ''' </summary>
    Protected Sub AddMenuItemCheckValues(ByVal iDataProvider As BExDataProvider)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessCheckValuesExecuter(iDataProvider)
        AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.CheckValue), BExMenuItem.BExVisibility), BExAddInTexts.TransferValues, 0, True), False)
    End Sub

    Protected Sub AddMenuItemDeleteItem()
        Dim lExecuter As BExThreads.BExExecuter
        ' Deletes the item itself; used by the design-mode menu.
        lExecuter = New BExThreads.ProcessDeleteExecuter(Item)
        AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.DeleteItem, 0, True), False)
    End Sub

    Protected Sub AddMenuItemDeleteLocalFormula(ByVal iMember As BExMember)
        If (Item.DataProvider IsNot Nothing) Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New LocalFormulaDeletor(iMember)
            AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.Delete(iMember.Text), 0, True), False)
        End If
    End Sub

    ''' <summary>
    ''' Offers moving a dimension to the Y axis. It is skipped when the dimension is already on Y or
    ''' aggregation is not allowed. With iLevel 0 the label includes the dimension name; otherwise
    ''' the bare name is used. Both variants are queued as submenu children.
    ''' </summary>
    Protected Sub AddMenuItemDrillAcross(ByVal iDimension As BExDimension, Optional ByVal iLevel As Integer = 0)
        If iDimension.Axis <> BExDimension.BExAxis.YAXIS And iDimension.AggregationAllowed Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessExpandExecuter(iDimension, BExDimension.BExAxis.YAXIS, "")
            If iLevel = 0 Then
                AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.DrillAcross), BExMenuItem.BExVisibility), BExAddInTexts.DrillAcross(iDimension.Text), iLevel, True), True)
            Else
                AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.DrillAcross), BExMenuItem.BExVisibility), iDimension.Text, iLevel, True), True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offers moving a dimension to the X axis under the same skip rules as drill across. As a
    ''' submenu child the bare dimension name is the label; as a top-level entry the full drill-down
    ''' text is used.
    ''' </summary>
    Protected Sub AddMenuItemDrillDown(ByVal iDimension As BExDimension, Optional ByVal iIsSubMenu As Boolean = True)
        If iDimension.Axis <> BExDimension.BExAxis.XAXIS And iDimension.AggregationAllowed Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessExpandExecuter(iDimension, BExDimension.BExAxis.XAXIS, "")
            If iIsSubMenu Then
                AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.DrillDown), BExMenuItem.BExVisibility), iDimension.Text, 0, True), iIsSubMenu)
            Else
                AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.DrillDown), BExMenuItem.BExVisibility), BExAddInTexts.DrillDown(iDimension.Text), 0, True), iIsSubMenu)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens an exchange submenu and lists every other dimension of the request. For dimensions A,
    ''' B and C with B selected, children A and C appear, each swapping B with that one. Dimensions
    ''' are compared by InfoObject.
    ''' </summary>
    Protected Sub AddMenuItemExchange(ByVal iDimension As BExDimension)
        If AddMenuItemCaption(BExAddInTexts.ExchangeWith(iDimension.Text), BExItemContextMenu.BExEntries.Exchange) Then

            Dim ldim As BExDimension
            For Each ldim In Item.DataProvider.Request.Dimensions
                Dim lExecuter As BExThreads.BExExecuter
                If ldim.InfoObject <> iDimension.InfoObject Then
                    lExecuter = New BExThreads.ProcessExchangeExecuter(Item.DataProvider.Request.Dimensions, iDimension.InfoObject, ldim.InfoObject)
                    AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.Exchange), BExMenuItem.BExVisibility), ldim.Text, 0, True), True)
                End If
            Next ldim
        End If
    End Sub

    ''' <summary>
    ''' Adds one child per hierarchy level from 1 to MaxTLevel, labelled with that level's text.
    ''' When MaxTLevel is below 1 the caption stays without children.
    ''' </summary>
    Protected Sub AddMenuItemExpandToLevel(ByVal iDimension As BExDimension)
        If Not AddMenuItemCaption(BExAddInTexts.ExpandToLevel, BExItemContextMenu.BExEntries.ExpandToLevel) Then Exit Sub
        Dim i As Integer
        For i = 1 To iDimension.MaxTLevel
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessExpandToLevelExecuter(iDimension, i)
            AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, iDimension.TLevelText(i), 0, True), True)
        Next i
    End Sub

    Protected Sub AddMenuItemExplain(ByVal iCoordinate As Point)
        If (Item.DataProvider IsNot Nothing) Then
            ' Translates item-relative coordinates into the result grid's data column and row, so
            ' X holds the column and Y the row that ExplainKeyfigure puts into its request.
            Dim x As System.Drawing.Point = New Drawing.Point(Item.DataProvider.Result.Grid.CellColumn(iCoordinate.X, iCoordinate.Y), Item.DataProvider.Result.Grid.CellRow(iCoordinate.X, iCoordinate.Y))
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New ExplainKeyfigure(Item.DataProvider, x)
            AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.Explain, 0, True), False)
        End If
    End Sub

    ''' <summary>
    ''' Builds a filter on iFilterDimension from the selected values, followed by a drill down on
    ''' iDrillDownDimension. It is queued as a child of the current caption and labelled with the
    ''' drill dimension's name.
    ''' </summary>
    Protected Sub AddMenuItemFilterAndDrillDown(ByVal iFilterDimension As BExDimension, ByVal iValues As ICollection, ByVal iDrillDownDimension As BExDimension)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessFilterAndDrillDownExecuter(iFilterDimension.Filters, iValues, iDrillDownDimension)
        Dim lItem As New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.FilterAndDrillDown), BExMenuItem.BExVisibility), iDrillDownDimension.Text, 4, True)
        AddMenuItem(lItem, True)
    End Sub

    ''' <summary>
    ''' One jump target per receiver, passing the cell's data row and column and the info object. It
    ''' is queued as a child of the Goto caption.
    ''' </summary>
    Protected Sub AddMenuItemJump(ByVal iReciever As BExReciever, ByVal iDataRow As Integer, ByVal iDataColumn As Integer, ByVal iInfoObject As String)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessJumpExecuter(iReciever, iDataRow, iDataColumn, iInfoObject)
        Dim lItem As New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.FilterAndDrillDown), BExMenuItem.BExVisibility), iReciever.Text, 4, True)
        AddMenuItem(lItem, True)
    End Sub

    ''' <summary>
    ''' Restricts the filters to the given values. The text is built identically to the Text
    ''' property so both show the same access key.
    ''' </summary>
    Protected Sub AddMenuItemKeepFilterValues(ByVal iFilters As BExFilters, ByVal iValues As ICollection)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessSetFilterValuesExecuter(iFilters, iValues, "", False)
        AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.KeepFilter), BExMenuItem.BExVisibility), "&" & BExAddInTexts.KeepFilterValue, 0, True), False)
    End Sub

    Protected Sub AddMenuItemKeepFilterValuesOnAxis(ByVal iFilters As BExFilters, ByVal iValues As ICollection)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessSetFilterValuesExecuter(iFilters, iValues, "", False)
        AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.KeepFilterOnAxis), BExMenuItem.BExVisibility), "&" & BExAddInTexts.KeepFilterValueOnAxis, 0, True), False)
    End Sub

    Protected Sub AddMenuItemProperties()
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessItemProperties(Item)
        AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.PropertiesWithDots, 0, True), False)
    End Sub

    Protected Sub AddMenuItemQueryPropertiesDialog()
        If (Item.DataProvider IsNot Nothing) Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessQueryPropertiesDialogueExecuter(Item.DataProvider)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.QueryProperties), BExMenuItem.BExVisibility), BExAddInTexts.QueryProperties, 0, True), False)
        End If
    End Sub

    ''' <summary>
    ''' Refresh is always visible and is the only entry BuildMenu adds by itself.
    ''' </summary>
    Protected Sub AddMenuItemRefresh(ByVal iApplication As BExApplication)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessRefreshExecuter(iApplication)
        AddMenuItem(New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, BExAddInTexts.Refresh, 0, True), False)
    End Sub

    ''' <summary>
    ''' Moves the dimension back to the free characteristics. It is skipped when it is already there
    ''' or aggregation is not allowed.
    ''' </summary>
    Protected Sub AddMenuItemRemoveDrillDown(ByVal iDimension As BExDimension)
        If iDimension.Axis <> BExDimension.BExAxis.FREECHARACTERISTICS And iDimension.AggregationAllowed Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessExpandExecuter(iDimension, BExDimension.BExAxis.FREECHARACTERISTICS, "")
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.RemoveDrillDown), BExMenuItem.BExVisibility), BExAddInTexts.RemoveDrillDown, 0, True), False)
        End If
    End Sub

    Protected Sub AddMenuItemRemoveFilter(ByVal iFilters As BExFilters)
        ' Offered only when the dimension has an active selection, i.e. ActiveSelection is not 0.
        If iFilters.Dimension.ActiveSelection <> 0 Then
            Dim lExecuter As BExThreads.BExExecuter
            lExecuter = New BExThreads.ProcessRemoveFilterExecuter(iFilters, False)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.RemoveFilter), BExMenuItem.BExVisibility), BExAddInTexts.RemoveFilter, 0, False), False)
        End If
    End Sub

    Protected Sub AddMenuItemSelectFilterValue(ByVal iDimension As BExDimension)
        Dim lExecuter As BExThreads.BExExecuter
        ' AddressOf binds the selector to this dimension's Filters object at build time; the
        ' executer calls it later together with the application.
        lExecuter = New BExThreads.ProcessInvokeSelectorExecuter(AddressOf iDimension.Filters.InvokeSelector, Item.Application)
        AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.SelectFilterValue), BExMenuItem.BExVisibility), BExAddInTexts.SelectFilterValue, 0, True), False)
    End Sub

    ''' <summary>
    ''' Shared by both sort submenus; each sort entry is always visible and is a child of the
    ''' current caption.
    ''' </summary>
    Protected Sub AddMenuItemSort(ByVal iDimension As BExDimension, ByVal iSortType As BExDimension.BExSortType, ByVal iSortDirection As BExDimension.BExSortDirection, ByVal iSortObject As String, ByVal iText As String)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessSortExecuter(iDimension, iSortType, iSortDirection, iSortObject)
        Dim lItem As New BExMenuItem(lExecuter, BExMenuItem.BExVisibility.Always, iText, 3, True)
        AddMenuItem(lItem, True)
    End Sub

    Protected Sub AddMenuItemSubmitValues(ByVal iApplication As BExApplication)
        Dim lExecuter As BExThreads.BExExecuter
        lExecuter = New BExThreads.ProcessSubmitValuesExecuter(iApplication)
        AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.SubmitValues), BExMenuItem.BExVisibility), BExAddInTexts.SaveValues, 0, True), False)
    End Sub

    Protected Sub AddMenuItemSwapAxes()
        If (Item.DataProvider IsNot Nothing) Then
            Dim lExecuter As BExThreads.BExExecuter
            ' The delegate is bound to the request's Dimensions collection as it exists when the
            ' menu is built.
            lExecuter = New BExThreads.ProcessSwitchAxesExecuter(AddressOf Item.DataProvider.Request.Dimensions.SwitchAxes, Item.Application)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.SwapAxes), BExMenuItem.BExVisibility), BExAddInTexts.SwapAxes, 0, True), False)
        End If
    End Sub

    ''' <summary>Shows or hides one message type of the message list, then renders the workbook.</summary>
    Private Sub AddMenuItemDisplayMessages(ByVal iMessageType As BExMessage.MessageType, ByVal iDisplay As Boolean, ByVal iEntry As BExItemContextMenu.BExEntries, ByVal iLevel As Integer)
        Dim lExecuter As BExThreads.BExExecuter
        ' Requires Item to be a BExItemMessageList; for any other item CType throws
        ' InvalidCastException while the menu is being built.
        lExecuter = New BExThreads.ProcessRenderMessageList(AddressOf Item.Application.Render, iMessageType, CType(Item, BExItemMessageList), iDisplay)
        AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(iEntry), BExMenuItem.BExVisibility), Text(iEntry), iLevel, True), False)
    End Sub

    ''' <summary>
    ''' The six wrappers below differ only in message type (Good, Info, Warning) and in show versus
    ''' hide. Each takes its label from the Text property of its entry.
    ''' </summary>
    Protected Sub AddMenuItemDisplaySuccess(ByVal iLevel As Integer)
        AddMenuItemDisplayMessages(BExMessage.MessageType.Good, True, BExItemContextMenu.BExEntries.DisplaySuccess, iLevel)
    End Sub

    Protected Sub AddMenuItemDisplayInformation(ByVal iLevel As Integer)
        AddMenuItemDisplayMessages(BExMessage.MessageType.Info, True, BExItemContextMenu.BExEntries.DisplayInformation, iLevel)
    End Sub

    Protected Sub AddMenuItemDisplayWarnings(ByVal iLevel As Integer)
        AddMenuItemDisplayMessages(BExMessage.MessageType.Warning, True, BExItemContextMenu.BExEntries.DisplayWarnings, iLevel)
    End Sub

    Protected Sub AddMenuItemDoNotDisplaySuccess(ByVal iLevel As Integer)
        AddMenuItemDisplayMessages(BExMessage.MessageType.Good, False, BExItemContextMenu.BExEntries.DoNotDisplaySuccess, iLevel)
    End Sub

    Protected Sub AddMenuItemDoNotDisplayInformation(ByVal iLevel As Integer)
        AddMenuItemDisplayMessages(BExMessage.MessageType.Info, False, BExItemContextMenu.BExEntries.DoNotDisplayInformation, iLevel)
    End Sub

    Protected Sub AddMenuItemDoNotDisplayWarnings(ByVal iLevel As Integer)
        AddMenuItemDisplayMessages(BExMessage.MessageType.Warning, False, BExItemContextMenu.BExEntries.DoNotDisplayWarnings, iLevel)
    End Sub

    Protected Sub AddMenuItemToggleConditionState(ByVal iCondition As BExCondition)
        Dim lExecuter As BExThreads.BExExecuter
        ' Both branches build the same toggle executer; only the label differs. Deactivate is
        ' shown when the condition is on, Activate otherwise. Visibility follows the
        ' ChangeException entry.
        If iCondition.Active = BExCondition.BExConditionState.Condition_ON Then
            lExecuter = New BExThreads.ProcessToggleConditionStateExecuter(iCondition)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.ChangeException), BExMenuItem.BExVisibility), BExAddInTexts.Deactivate, 0, True), False)
        Else
            lExecuter = New BExThreads.ProcessToggleConditionStateExecuter(iCondition)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.ChangeException), BExMenuItem.BExVisibility), BExAddInTexts.Activate, 0, True), False)
        End If
    End Sub

    Protected Sub AddMenuItemToggleExceptionState(ByVal iException As BExException)
        Dim lExecuter As BExThreads.BExExecuter
        ' Same pattern as the condition toggle, keyed on the exception's Active flag.
        If iException.Active Then
            lExecuter = New BExThreads.ProcessToggleExceptionStateExecuter(iException)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.ChangeException), BExMenuItem.BExVisibility), BExAddInTexts.Deactivate, 0, True), False)
        Else
            lExecuter = New BExThreads.ProcessToggleExceptionStateExecuter(iException)
            AddMenuItem(New BExMenuItem(lExecuter, CType(Item.ContextMenuEntryVisibility(BExItemContextMenu.BExEntries.ChangeException), BExMenuItem.BExVisibility), BExAddInTexts.Activate, 0, True), False)
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Adds a separator only after a visible real entry. A build therefore never starts with one,
    ''' because both Show methods leave pEntryExist False after each build. Repeated calls also
    ''' collapse to a single separator.
    ''' </summary>
    Protected Sub AddSeparator()
        If pEntryExist Then
            AddMenuItemCaption("-", BExItemContextMenu.BExEntries.Separator)
        End If
    End Sub
    ''' <summary>
    ''' Creates top level entries of context menu on specified position
    ''' </summary>
    ''' <param name="iAreas">position of context menu</param>
    ''' \memo top level context menu differs from excel selection
    Protected Overridable Function BuildMenu(ByVal iAreas As Object) As Boolean
        ' When the application reports a server state, no entries are added and False is returned.
        ' Otherwise only Refresh is added. Subclasses override this to append their own entries.
        If Item.Application.ServerStateExists Then
            BuildMenu = False
        Else
            AddMenuItemRefresh(Item.Application)
            BuildMenu = True
        End If
    End Function

    ''' <summary>
    ''' Back and BackToStart each skip themselves when the item has no data provider, so the
    ''' separator may end up as the last entry.
    ''' </summary>
    Protected Sub BuildMenuBackAndReset()
        AddSeparator()
        AddMenuItemBack()
        AddMenuItemBackToStart()
    End Sub
    ''' <summary>
    ''' Creates top level entries of context menu on specified position
    ''' <p>Appends actions that will convert a cut to a drill</p>
    ''' </summary>
    ''' <param name="iAxis">axis of the dimension the context menu belongs to</param>
    Protected Sub BuildMenuDrillDown(Optional ByVal iAxis As BExDimension.BExAxis = BExDimension.BExAxis.XAXIS)
        ' The first pass only tests whether any free characteristic exists, so that no empty
        ' drill-down caption is added.
        Dim ldim As BExDimension
        Dim lFreeCharsPresent As Boolean = False
        For Each ldim In Item.DataProvider.Request.Dimensions
            If ldim.Axis = BExDimension.BExAxis.FREECHARACTERISTICS Then lFreeCharsPresent = True
        Next
        If lFreeCharsPresent Then

            If AddMenuItemCaption(BExAddInTexts.DrillDown(""), BExItemContextMenu.BExEntries.DrillDown) Then
                For Each ldim In Item.DataProvider.Request.Dimensions
                    If ldim.Axis = BExDimension.BExAxis.FREECHARACTERISTICS Then
                        ' Dimensions are offered for drilling down (to X) when the caption cell's
                        ' axis is X; for any other axis they are offered for drilling across (to
                        ' Y).
                        If iAxis = BExDimension.BExAxis.XAXIS Then
                            AddMenuItemDrillDown(ldim)
                        Else
                            AddMenuItemDrillAcross(ldim)
                        End If
                    End If
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Creates top level entries of context menu on specified position
    ''' <p>Appends actions that will convert a cut to a filter followed by a drill</p>
    ''' </summary>
    ''' <param name="iDimension">axis where navigation is sort</param>
    ''' <param name="iAreas">coordinates of sort</param>
    Protected Sub BuildMenuFilterDrillDown(ByVal iDimension As BExDimension, ByVal iAreas As Object)
        ' Adds the caption without checking its result. GetSelectedValues is evaluated again for
        ' each free characteristic, reading the same selection each time.
        Dim ldim As BExDimension, lVisibility As BExMenuItem.BExVisibility
        Dim lFreeCharsPresent As Boolean = False
        For Each ldim In Item.DataProvider.Request.Dimensions
            If ldim.Axis = BExDimension.BExAxis.FREECHARACTERISTICS Then lFreeCharsPresent = True
        Next
        If lFreeCharsPresent Then
            lVisibility = Item.ContextMenu.Visibility("140")
            AddMenuItemCaption(BExAddInTexts.FilterAndDrillDown, BExItemContextMenu.BExEntries.FilterAndDrillDown)
            For Each ldim In Item.DataProvider.Request.Dimensions
                If ldim.Axis = BExDimension.BExAxis.FREECHARACTERISTICS Then AddMenuItemFilterAndDrillDown(iDimension, GetSelectedValues(iAreas), ldim)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Creates top level entries of context menu on specified position
    ''' </summary>
    ''' <param name="iAreas">Design for caption was choosen, therefore only a single selection is allowed</param>
    Protected Sub BuildMenuForCaption(ByVal iAreas As Object)
        Dim lDimension As BExDimension
        Dim lCoords As Point

        ' Only the first cell of the first selected area counts. Its item coordinates pick the
        ' grid cell whose info object name selects the dimension.
        lCoords = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
        lDimension = Item.DataProvider.Request.Dimensions.Item(Item.DataProvider.Result.Grid.CellIObjnm(lCoords))
        ' Check and save entries appear only when the request is online and accepts input; the
        ' separator after them is added only in that case.
        If Item.DataProvider.Request.State.IsOnline AndAlso Item.DataProvider.Request.Properties.AllowInput Then
            AddMenuItemCheckValues(Item.DataProvider)
            AddMenuItemSubmitValues(Item.DataProvider.Application)
            AddSeparator()
        End If
        AddMenuItemSelectFilterValue(lDimension)
        AddMenuItemExchange(lDimension)
        BuildMenuDrillDown(lDimension.Axis)
        AddMenuItemRemoveDrillDown(lDimension)
        AddMenuItemSwapAxes()
        AddSeparator()
        BuildMenuSort(lDimension)
        AddSeparator()
        AddMenuItemCharacteristicPropertiesDialouge(lDimension)
        AddMenuItemQueryPropertiesDialog()

    End Sub

    ''' <summary>
    ''' Makes the iRequest.RecieversList uploaded if it is not and if it
    ''' is empty there won't be any cell menu entries for catergory jump
    ''' </summary>
    ''' <param name="iRequest"></param>
    ''' <param name="iRow"></param>
    ''' <param name="iColumn"></param>
    ''' <param name="iInfoObject"></param>
    Protected Sub BuildMenuRecieverList(ByVal iRequest As BExRequest, ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iInfoObject As String)
        ' The first loop only detects a non-empty receiver list. The Goto caption and its jump
        ' children are added only when the list is non-empty and the Jump entry is visible.
        Dim i As Boolean = False
        Dim lReciever As BExReciever
        For Each lReciever In iRequest.RecieverList
            i = True
        Next lReciever

        If i AndAlso AddMenuItemCaption(BExAddInTexts.Goto, BExItemContextMenu.BExEntries.Jump) Then
            For Each lReciever In iRequest.RecieverList
                AddMenuItemJump(lReciever, iRow, iColumn, iInfoObject)
            Next lReciever
        End If
    End Sub

    ''' <summary>
    ''' Creates top level entries of context menu on specified position
    ''' </summary>
    ''' <param name="iDimension">dimension holds a sort object</param>
    Protected Sub BuildMenuSort(ByVal iDimension As BExDimension)
        ' Four children in this order: text ascending, text descending, key ascending, key
        ' descending. All use the dimension's current SortObject.
        If AddMenuItemCaption(BExAddInTexts.Sort(iDimension.Text), BExItemContextMenu.BExEntries.SortSimple) Then
            AddMenuItemSort(iDimension, BExDimension.BExSortType.TEXT, BExDimension.BExSortDirection.ABC, iDimension.SortObject, BExAddInTexts.SortAscendingByText)
            AddMenuItemSort(iDimension, BExDimension.BExSortType.TEXT, BExDimension.BExSortDirection.CBA, iDimension.SortObject, BExAddInTexts.SortDescendingByText)
            AddMenuItemSort(iDimension, BExDimension.BExSortType.KEY, BExDimension.BExSortDirection.ABC, iDimension.SortObject, BExAddInTexts.SortAscendingByKey)
            AddMenuItemSort(iDimension, BExDimension.BExSortType.KEY, BExDimension.BExSortDirection.CBA, iDimension.SortObject, BExAddInTexts.SortDescendingByKey)
        End If
    End Sub

    Protected Sub BuildMenuSortEnhanced(ByVal iDimension As BExDimension)
        ' Orders by direction first (key then text, ascending before descending) and passes an
        ' empty sort object, unlike BuildMenuSort.
        If AddMenuItemCaption(BExAddInTexts.Sort(iDimension.Text), BExItemContextMenu.BExEntries.SortEnhanced) Then
            AddMenuItemSort(iDimension, BExDimension.BExSortType.KEY, BExDimension.BExSortDirection.ABC, "", BExAddInTexts.AscendingByKey)
            AddMenuItemSort(iDimension, BExDimension.BExSortType.TEXT, BExDimension.BExSortDirection.ABC, "", BExAddInTexts.AscendingByText)
            AddMenuItemSort(iDimension, BExDimension.BExSortType.KEY, BExDimension.BExSortDirection.CBA, "", BExAddInTexts.DescendingByKey)
            AddMenuItemSort(iDimension, BExDimension.BExSortType.TEXT, BExDimension.BExSortDirection.CBA, "", BExAddInTexts.DescendingByText)
        End If
    End Sub
    ''' <summary>
    ''' This method should have a check of the selection and also give the possibility to have a different context menu for a different
    ''' selection.
    ''' </summary>
    ''' <param name="iAreas"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CheckSelection(ByVal iAreas As Object) As Boolean
        ' Called by ShowContextMenu after BuildMenu; returning False abandons the built
        ' definitions and shows nothing.
        CheckSelection = True
    End Function
    Private Function CheckVisibility(ByVal iVisibility As BExMenuItem.BExVisibility) As Boolean
        ' Only Never hides an entry; every other value counts as visible.
        If iVisibility = BExMenuItem.BExVisibility.Never Then
            CheckVisibility = False
        Else
            CheckVisibility = True
        End If
    End Function

    ''' <summary>
    ''' Both lists must be emptied before each build, because CreateMenu appends to Me.MenuItems and
    ''' GetCmd maps positions into pMenuDefList.
    ''' </summary>
    Protected Sub Clear()
        pMenuDefList.Clear()
        MyBase.MenuItems.Clear()
    End Sub

    ''' <summary>
    ''' Its Execute does nothing. ShowContextMenu recognizes this type and reopens the menu instead
    ''' of running it.
    ''' </summary>
    Private Class ToggleMenuIndicator
        Inherits BExThreads.BExExecuter

        Public Overrides Sub Execute()

        End Sub
    End Class

    Private pItem As BExExcelItem
    Private pMenuDefList As ArrayList
    ''' <summary>
    ''' pMenuDefList must exist before any builder runs, since AddMenuItem adds to it directly.
    ''' </summary>
    Friend Sub New(ByVal iItem As BExExcelItem, ByVal iHandle As Integer)
        MyBase.New()
        pItem = iItem
        pMenuDefList = New ArrayList
    End Sub

    ''' <summary>
    ''' Number of the most recent caption; children queued with iIsSubMenu True take it as their
    ''' level.
    ''' </summary>
    Private pSubMenuHandle As Integer

    ''' <summary>
    ''' Rebuilds the WinForms menu from pMenuDefList. A Hashtable maps each level to the collection
    ''' its items go into; the first item's level maps to the top-level MenuItems.
    ''' </summary>
    Private Sub CreateMenu()
        Dim lMenuDic As New Hashtable
        Dim lMenuItems As Menu.MenuItemCollection
        Dim lItem As Menu.MenuItemCollection
        If pMenuDefList.Count > 0 Then
            Dim lLevel As Integer = CType(pMenuDefList(0), BExMenuItem).Level
            lItem = Me.MenuItems
            lMenuDic.Add(lLevel, lItem)

            Dim lMenuItem As BExMenuItem
            For Each lMenuItem In pMenuDefList
                ' A level seen for the first time is bound to the child collection of the entry
                ' added just before, normally the caption. For example, Refresh(0), Sort
                ' caption(0) and four sort entries at level 1 place the sort entries under Sort. A
                ' later level-0 entry finds the top collection again in the table.
                If lMenuItem.Level <> lLevel Then
                    lItem = CType(lMenuDic.Item(lMenuItem.Level), Menu.MenuItemCollection)
                    ' The Hashtable indexer returns Nothing for an unknown key, which is how a new
                    ' level is detected.
                    If lItem Is Nothing Then
                        lMenuDic.Add(lMenuItem.Level, lMenuItems)
                        lItem = lMenuItems
                    End If

                    lMenuItems = lItem.Add(lMenuItem.Text).MenuItems
                    lLevel = lMenuItem.Level
                Else
                    lMenuItems = lItem.Add(lMenuItem.Text).MenuItems
                End If
            Next
        End If

    End Sub


    ''' <summary>
    ''' Collects the axis indices of the selected cells, one per distinct X or Y symbol position
    ''' minus 1. Keys are negated so the SortedList orders them descending. For example, Y symbols
    ''' at 3 and 5 give keys -2 and -4, with values "4" then "2".
    ''' </summary>
    Private Function ExtractSortedValues(ByVal iAreas As Object) As SortedList
        Dim lAreaCoords As System.Drawing.Point, x As Integer, y As Integer
        Dim lDoubleIndex As String
        Dim lSortedValues As New SortedList
        Dim lSymbol As BExSymbol, lArea As Object

        For Each lArea In CType(iAreas, System.Collections.IEnumerable)
            ' Area origins are converted to item coordinates, and each area's column and row
            ' counts span the loop.
            lAreaCoords = Item.GetItemCoordinates(lArea.Column, lArea.Row)

            For x = lAreaCoords.X To lAreaCoords.X + lArea.columns.count - 1
                For y = lAreaCoords.Y To lAreaCoords.Y + lArea.rows.count - 1
                    lSymbol = Item.DataProvider.Result.Symbols.Item(x, y)
                    If Not lSymbol Is Nothing Then
                        If lSymbol.Axis = BExDimension.BExAxis.YAXIS Then
                            lDoubleIndex = CStr(lSymbol.Y - 1)
                            ' The non-generic SortedList returns Nothing for a missing key, so
                            ' this check skips duplicate indices instead of letting Add throw.
                            If lSortedValues.Item(-CDbl(lDoubleIndex)) Is Nothing Then
                                lSortedValues.Add(-CDbl(lDoubleIndex), lDoubleIndex)
                            End If
                        ElseIf lSymbol.Axis = BExDimension.BExAxis.XAXIS Then
                            lDoubleIndex = CStr(lSymbol.X - 1)
                            If lSortedValues.Item(-CDbl(lDoubleIndex)) Is Nothing Then
                                lSortedValues.Add(-CDbl(lDoubleIndex), lDoubleIndex)
                            End If
                        End If
                    End If
                Next y
            Next x
        Next lArea
        ExtractSortedValues = lSortedValues

    End Function
    ' -> Private methods
    Private Function GetCmd(ByVal iPosX As Integer, ByVal iPosY As Integer) As BExThreads.BExExecuter
        Dim hWndExcel As Int32, hMenu As IntPtr


        ' The native menu must be populated before Me.Handle is used, because TrackPopupMenu shows
        ' whatever that handle holds.
        CreateMenu()

        'find Handle of Excel-Application
        hMenu = Me.Handle
        Try
            ' Reading Hwnd late-bound can fail with the exceptions caught below. Those fall back
            ' to finding the Excel main window by its XLMAIN class and caption. Any other
            ' exception is reported and leaves the owner window 0.
            hWndExcel = CType(BExConnect.ExcelApplication.Hwnd, System.Int32)
        Catch ex1 As System.Runtime.InteropServices.COMException
            hWndExcel = FindWindow("XLMAIN", CType(BExConnect.ExcelApplication.Caption, String))
        Catch ex3 As System.MissingMemberException
            hWndExcel = FindWindow("XLMAIN", CType(BExConnect.ExcelApplication.Caption, String))
        Catch ex4 As System.MissingFieldException
            hWndExcel = FindWindow("XLMAIN", CType(BExConnect.ExcelApplication.Caption, String))
        Catch ex2 As Exception
            BExXMessage.RaiseXMessage(ex2)
        End Try

        Dim lFlag As Integer = TPM_RETURNCMD
        ' TrackPopupMenu with TPM_RETURNCMD returns the command ID of the chosen entry, or 0 when
        ' the menu is dismissed. Subtracting the ID of the first top-level item turns that ID into
        ' a position in pMenuDefList. This holds only while the IDs of the items CreateMenu added
        ' rise by one in pMenuDefList order, submenu entries included. A dismissed menu gives 0
        ' minus that first ID, a negative index, so no command is returned.
        ' Without the window library (user32) no menu pops up and no command is chosen; the failure is traced.
        Try
        Dim lIndex As Integer = TrackPopupMenu(hMenu.ToInt32, lFlag, iPosX, iPosY, 0, hWndExcel, 0) - GetMenuItemID(hMenu.ToInt32, 0)
        If lIndex >= 0 Then
            If pMenuDefList.Count >= lIndex Then
                Return CType(pMenuDefList(lIndex), BExMenuItem).Command
            End If
        End If

        Catch ex As TypeLoadException
            Trace.WriteLine("BExItemContextMenu.GetCmd: " + ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Turns every cell of the selected areas that lies inside the item's range into an inbound
    ''' filter description holding the cell value and its node's info object name. Areas outside the
    ''' range are skipped, and no matching cells yield an empty array.
    ''' </summary>
    Protected Function GetSelectedValues(ByVal iAreas As Object) As BExFilters.BexFilterDescription()
        Dim lFilters As New ArrayList
        Dim lValue As BExFilters.BexFilterDescription
        ' lValueCoord and lValue are value types reused for every cell; Add stores a copy, so
        ' later assignments do not change entries already collected.
        Dim lAreaCoords, lValueCoord As System.Drawing.Point, x, y As Integer
        Dim lSymbol As BExSymbol
        Dim lArea As Object
        Dim lSelection As Object = pItem.Range

        For Each lArea In CType(iAreas, System.Collections.IEnumerable)
            If BExExcelItem.IsSubSet(lSelection, lArea) Then
                lAreaCoords = Item.GetItemCoordinates(lArea.Column, lArea.Row)

                For x = lAreaCoords.X To lAreaCoords.X + lArea.columns.count - 1
                    For y = lAreaCoords.Y To lAreaCoords.Y + lArea.rows.count - 1
                        lValueCoord.X = x
                        lValueCoord.Y = y
                        lValue.Value = Item.DataProvider.Result.Grid.CellValue(lValueCoord)
                        lValue.NodeName = Item.DataProvider.Result.Grid.CellNodeIObjnm(lValueCoord.X, lValueCoord.Y)
                        lValue.Sign = BExFilters.BExSign.Inbound
                        ' Contains compares through Equals, so a cell with the same value, node
                        ' name and sign as an earlier one is not added twice.
                        If Not lFilters.Contains(lValue) Then
                            lFilters.Add(lValue)
                        End If
                    Next
                Next
            End If
        Next
        GetSelectedValues = CType(lFilters.ToArray(GetType(BExFilters.BexFilterDescription)), BExFilters.BexFilterDescription())
    End Function
    ''' <summary>
    ''' Tells TrackPopupMenu to return the chosen command ID instead of posting it to the owner
    ''' window, which lets GetCmd read the choice synchronously.
    ''' </summary>
    Const TPM_RETURNCMD As Short = &H100S

    ''' <summary>
    ''' Finds a top-level window by class name and title and returns 0 when none matches.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll")> Public Shared Function FindWindow(ByVal strClassName As String, ByVal strWindowName As String) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> Private Shared Function TrackPopupMenu(ByVal hMenu As Integer, ByVal uFlags As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal nReserved As Integer, ByVal hwnd As Integer, ByVal prcRect As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll", ExactSpelling:=True, CharSet:=System.Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> Private Shared Function GetMenuItemID(ByVal hMenu As Integer, ByVal nPos As Integer) As Integer
    End Function

#Region "entry handlers"
    ''' <summary>
    ''' Rebuilds the menu for the current selection on every call. pEntryExist is reset after
    ''' building so the next build starts without a pending entry.
    ''' </summary>
    Friend Function ShowContextMenu(ByVal iAreas As Object, ByVal iPosX As Integer, ByVal iPosY As Integer) As Boolean
        Dim lExecuter As BExThreads.BExExecuter, lCoords As Point
        lCoords = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
        Me.Clear()
        Me.BuildMenu(iAreas)
        If Not Me.CheckSelection(iAreas) Then
            Return False
        End If
        pEntryExist = False
        lExecuter = Me.GetCmd(iPosX, iPosY)
        If Not lExecuter Is Nothing Then
            ' Choosing the stay-open entry calls this method recursively, rebuilding and reshowing
            ' the menu at the same position.
            If TypeOf lExecuter Is BExItemContextMenu.ToggleMenuIndicator Then
                'this is the case if the stay open entry was choosen
                ShowContextMenu(iAreas, iPosX, iPosY)
            ElseIf lExecuter.UserInteractionThread Then
                ' Executers that need the user-interaction thread run as they are; all others are
                ' wrapped together with the application in ProcessExecuteAndRenderExecuter before
                ' execution.
                BExThreads.Execute(lExecuter)
            Else
                BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter(Item.Application, lExecuter))
            End If
        End If
    End Function

    ''' <summary>
    ''' Design-mode menu with only Delete and Properties. BuildMenu and CheckSelection are not
    ''' consulted, and a stay-open choice reopens the normal menu.
    ''' </summary>
    Friend Function ShowDesignContextMenu(ByVal iAreas As Object, ByVal iPosX As Integer, ByVal iPosY As Integer) As Boolean
        Dim lExecuter As BExThreads.BExExecuter, lCoords As Point
        lCoords = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
        Me.Clear()
        AddMenuItemDeleteItem()
        AddMenuItemProperties()

        pEntryExist = False
        lExecuter = Me.GetCmd(iPosX, iPosY)
        If Not lExecuter Is Nothing Then
            If TypeOf lExecuter Is BExItemContextMenu.ToggleMenuIndicator Then
                'this is the case if the stay open entry was choosen
                ShowContextMenu(iAreas, iPosX, iPosY)
            ElseIf lExecuter.UserInteractionThread Then
                BExThreads.Execute(lExecuter)
            Else
                BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter(Item.Application, lExecuter))
            End If
        End If
    End Function

    ''' <summary>
    ''' Deletes a local formula member, then updates the frontend and renders.
    ''' </summary>
    Private Class LocalFormulaDeletor
        Inherits BExThreads.BExExecuter

        Private pMember As BExMember
        Friend Sub New(ByVal iMember As BExMember)
            pMember = iMember
        End Sub

        Public Overrides Sub Execute()
            ' The application is reached through member, dimension, request and data provider
            ' before Delete runs, so it is held while the member is removed.
            Dim lApplication As BExApplication = pMember.Members.Dimension.Request.DataProvider.Application
            pMember.Delete()
            lApplication.FrontendUpdate(False, False)
            lApplication.Render()
        End Sub
    End Class

    ''' <summary>
    ''' Explains one key-figure cell. It saves the current view under a fresh id and opens a web
    ''' page that runs the help service for that data cell.
    ''' </summary>
    Private Class ExplainKeyfigure
        Inherits BExThreads.BExExecuter

        Private pDataProvider As BExDataProvider
        Private pCoordinate As System.Drawing.Point
        Friend Sub New(ByVal iDataProvider As BExDataProvider, ByVal iCoordinate As System.Drawing.Point)
            pDataProvider = iDataProvider
            pCoordinate = iCoordinate
        End Sub

        Public Overrides Sub Execute()

            ' A new GUID-based id per call, so each explanation saves its own view.
            Dim lTrackId As String = "EXP_" & BExGUID.GetGuid25

            pDataProvider.SaveView(lTrackId, pDataProvider.Request.Properties.QueryDescription, False)

            ' CMD_1 is percent-encoded (%3d for "=", %26 for "&") so that it survives as a single
            ' parameter. For the cell at column 4, row 7 it carries DATA_COLUMN%3d4 and
            ' DATA_ROW%3d7.
            Dim lUrl As String = "cmd=LDOC" + _
                        "&DATA_PROVIDER_ID=" + _
                        lTrackId + _
                        "&ENABLE_OPEN_WINDOW=" + _
                        "&TEMPLATE_ID=0QUERY_TEMPLATE" + _
                        "&CMD_1=CMD%3dPROCESS_HELP_WINDOW%26DATA_COLUMN%3d" & pCoordinate.X.ToString & "%26DATA_PROVIDER%3dDP%26DATA_ROW%3d" & pCoordinate.Y.ToString & "%26HELP_SERVICE%3dEXPLAIN_KYF"

            lUrl = BExURLServices.ConstructURL3x(UrlService.WebApplication, lUrl, -99, "", Nothing, Nothing)
            Trace.WriteLine("BextemContextMenu -> ExplainKeyfigure ->Execute -> Url is " & lUrl)

            ' An empty result from ConstructURL3x opens nothing; any other string is handed to the
            ' shell through Process.Start.
            If lUrl <> "" Then
                System.Diagnostics.Process.Start(lUrl)
            End If
        End Sub
    End Class

#End Region

End Class
