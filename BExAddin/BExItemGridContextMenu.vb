' Builds the right-click menu for a grid item in an Excel workbook. BuildMenu lets the base class
' try first, then maps the top-left cell of the first selected area to grid coordinates and adds
' the navigation and formula entries. It then picks a builder from that cell's type, and each
' builder appends entries in a fixed order, sharing BuildMenuFilter for the filter block.
' CheckSelection separately tests whether the whole selection holds cells of one kind. All helpers
' reach the workbook data through the Item property.
Imports System.CLSCompliantAttribute
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.BExGrid
Imports dramevel.bi.et.analyzer.addin.BExItemGrid
Imports dramevel.bi.et.analyzer.communication
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.selector.BExSelectorDialog

<CLSCompliant(False)> Public Class BExItemGridContextMenu
   Inherits BExItemContextMenu

#Region "promotionable members"

   ''' <summary>
   ''' Hides the base Item and casts it to the grid item; CType throws InvalidCastException when the
   ''' base item is some other type.
   ''' </summary>
   Public Shadows ReadOnly Property Item() As BExItemGrid
      Get
         Return CType(MyBase.Item, BExItemGrid)
      End Get
   End Property

   ''' <summary>
   ''' Returns True only when the base builder returned True; every other path, including the early
   ''' exits, ends with the default False.
   ''' </summary>
   Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean

      If MyBase.BuildMenu(iAreas) Then Return True

      ' Only the first area decides the menu; iAreas is late-bound, so Column, Row and item(1) are
      ' resolved at run time.
      Dim lCoordinate As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)

      AddMenuItemBack()

      AddMenuItemBackToStart()

      AddMenuItemConvertToFormula(Item)

      AddSeparator()

      ' The entries above are already added, so a grid without a provider or result still gets
      ' back, back-to-start and convert-to-formula.
      If Item.DataProvider Is Nothing Then Exit Function
      If Item.DataProvider.Result Is Nothing Then Exit Function
      ' Cell types not listed in the cases add nothing after the separator.
      Select Case Item.DataProvider.Result.Grid.CellType(lCoordinate)

         Case BExCellType.DimensionRowHeader, BExCellType.DimensionColumnHeader, _
              BExCellType.KeyFigureRowHeader
            BuildMenuForCharacteristic(iAreas, lCoordinate)

         Case BExCellType.HeaderCell, BExCellType.BlankCell
            BuildMenuForCaption(iAreas)

         Case BExCellType.DataCell
            BuildMenuForData(iAreas, lCoordinate)

         Case BExCellType.DimensionMember
            BuildMenuForStructureMember(iAreas)

      End Select

   End Function

   ''' <summary>
   ''' Finds the dimension from the object name of the clicked cell and appends keep-filter,
   ''' select-filter, drill-down-by-filter and remove-filter entries in that order.
   ''' </summary>
   Private Sub BuildMenuFilter(ByVal iAreas As Object)

      Dim lCoordinate As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
      Dim lDimension As BExDimension = Item.DataProvider.Request.Dimensions.Item(Item.DataProvider.Result.Grid.CellIObjnm(lCoordinate))

      AddMenuItemKeepFilterValues(lDimension.Filters, GetSelectedValues(iAreas))

      AddMenuItemSelectFilterValue(lDimension)

      BuildMenuFilterDrillDown(lDimension, iAreas)

      If Not lDimension Is Nothing Then
         AddMenuItemRemoveFilter(lDimension.Filters)
      End If

   End Sub

   ''' <summary>
   ''' Receives the coordinate from BuildMenu but recomputes the same point locally for the
   ''' dimension lookup.
   ''' </summary>
   Private Sub BuildMenuForCharacteristic(ByVal iAreas As Object, ByVal iCoordinate As Point)

      Dim lCoordinate As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
      Dim lDimension As BExDimension = Item.DataProvider.Request.Dimensions.Item(Item.DataProvider.Result.Grid.CellIObjnm(lCoordinate))

      ' Headers with an unknown object name get no characteristic entries.
      If lDimension Is Nothing Then Exit Sub

      ' Input entries here depend on the AllowInput property, whereas data and structure cells
      ' require Manual input mode.
      If Item.DataProvider.Request.State.IsOnline AndAlso Item.DataProvider.Request.Properties.AllowInput Then
         AddMenuItemCheckValues(Item.DataProvider)
         AddMenuItemSubmitValues(Item.DataProvider.Application)
         AddSeparator()
      End If

      BuildMenuFilter(iAreas)

      AddSeparator()

      AddMenuItemExchange(lDimension)

      ' Drill-down targets the axis the dimension currently sits on.
      BuildMenuDrillDown(lDimension.Axis)

      AddMenuItemRemoveDrillDown(lDimension)

      AddMenuItemSwapAxes()

      AddSeparator()

      ' Adds the expand-to-level entry only for dimensions with an active hierarchy.
      menuHierarchy(iAreas, lDimension)

      BuildMenuSort(lDimension)

      AddSeparator()

      AddMenuItemCharacteristicPropertiesDialouge(lDimension)

      AddMenuItemQueryPropertiesDialog()

      ' The receiver list gets the request plus the row, column and object name of the clicked
      ' cell.
      BuildMenuRecieverList(Item.DataProvider.Request, _
                           Item.DataProvider.Result.Grid.CellRow(iCoordinate.X, iCoordinate.Y), _
                           Item.DataProvider.Result.Grid.CellColumn(iCoordinate.X, iCoordinate.Y), _
                           Item.DataProvider.Result.Grid.CellIObjnm(iCoordinate))

   End Sub

   ''' <summary>
   ''' Menu for value cells: cell properties, query properties, explain, optional input entries,
   ''' then the receiver list.
   ''' </summary>
   Private Sub BuildMenuForData(ByVal iAreas As Object, ByVal iCoordinate As Point)

      Dim lCoordinate As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
      Dim lCell As BExCell = Item.DataProvider.Result.Grid.Cell(lCoordinate)

      ' The cell-properties entry is skipped when the grid returns no cell object for the
      ' coordinate.
      If Not lCell Is Nothing Then
         AddMenuItemCellPropertiesDialouge(lCell)
      End If

      AddMenuItemQueryPropertiesDialog()
      AddMenuItemExplain(iCoordinate)

      If Item.DataProvider.Request.State.IsOnline AndAlso Item.DataProvider.Request.State.Input = BExState.BExInputMode.Manual Then
         AddSeparator()
         AddMenuItemCheckValues(Item.DataProvider)
         AddMenuItemSubmitValues(Item.Application)
      End If

      BuildMenuRecieverList(Item.DataProvider.Request, _
                           Item.DataProvider.Result.Grid.CellRow(iCoordinate.X, iCoordinate.Y), _
                           Item.DataProvider.Result.Grid.CellColumn(iCoordinate.X, iCoordinate.Y), _
                           Item.DataProvider.Result.Grid.CellIObjnm(iCoordinate))
   End Sub

   Private Sub BuildMenuForStructureMember(ByVal iAreas As Object)

      Dim lCoordinate As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
      Dim lDimension As BExDimension = Item.DataProvider.Request.Dimensions.Item(Item.DataProvider.Result.Grid.CellIObjnm(lCoordinate))

      ' Without a matching dimension, structure member cells get only the common entries.
      If lDimension Is Nothing Then Exit Sub

      AddMenuItemAddLocalFormula(lDimension)

      ' The member is looked up by the cell's value; for example, a cell showing a local formula
      ' member also gets change and delete entries, while any other member type gets only the add
      ' entry.
      If lDimension.Members.Item(Item.DataProvider.Result.Grid.CellValue(lCoordinate)).Type = BExMember.BExMemberType.LocalFormula Then
         AddMenuItemChangeLocalFormula(lDimension.Members.Item(Item.DataProvider.Result.Grid.CellValue(lCoordinate)))
         AddMenuItemDeleteLocalFormula(lDimension.Members.Item(Item.DataProvider.Result.Grid.CellValue(lCoordinate)))
      End If

      BuildMenuFilter(iAreas)

      ' Structure members always drill down on the cross axis, not on the dimension's own axis.
      BuildMenuDrillDown(BExDimension.BExAxis.CrossAxis)

      AddSeparator()

      AddMenuItemSwapAxes()

      AddSeparator()

      AddMenuItemQueryPropertiesDialog()

      ' For structure members both the online state and the manual input mode are tested.
      If Item.DataProvider.Request.State.IsOnline AndAlso Item.DataProvider.Request.State.Input = BExState.BExInputMode.Manual Then
         AddMenuItemCheckValues(Item.DataProvider)
         AddMenuItemSubmitValues(Item.Application)
      End If

   End Sub

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' convert contextmenu to grid coordinates and check if there are different cell to check in 
   ''' this area, cell and object name 
   ''' </summary>
   ''' <param name="iAreas"></param>
   ''' <returns>True = OK; False = different cells, hideShow is disable</returns>
   ''' -----------------------------------------------------------------------------
   Public Overrides Function CheckSelection(ByVal iAreas As Object) As Boolean
         ' Without server state, provider or result, the selection is accepted unchecked.
         If Not Item.Application.ServerStateExists Then Return True
         If Item.DataProvider Is Nothing Then Return True
         If Item.DataProvider.Result Is Nothing Then Return True

         Dim lCoordinate As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
         Dim lProviderResultGrid As BExGrid = Item.DataProvider.Result.Grid
         ' The reference type is kept as a string and converted back with CDbl for each
         ' comparison, so it is compared by its numeric enum value.
         Dim lRefType As String = CStr(lProviderResultGrid.CellType(lCoordinate))
         Dim lRefIObjnm As String = lProviderResultGrid.CellIObjnm(lCoordinate)


         ' Walks every cell of every area; the first cell whose type or object name differs from
         ' the reference cell ends the check with False.
         For Each lArea As Object In iAreas

            lCoordinate = Item.GetItemCoordinates(CInt(lArea.Column), CInt(lArea.Row))

            Dim lStartColumn As Integer = lCoordinate.X
            ' For example, an area starting at grid column 4 that spans 3 columns covers columns 4
            ' to 6.
            Dim lEndColumn As Integer = CInt(lCoordinate.X + lArea.columns.count - 1)
            Dim lStartRow As Integer = lCoordinate.Y
            Dim lEndRow As Integer = CInt(lCoordinate.Y + lArea.rows.count - 1)

            For liCol As Integer = lStartColumn To lEndColumn
               For liRow As Integer = lStartRow To lEndRow
                  lCoordinate.X = liCol : lCoordinate.Y = liRow
                  If lProviderResultGrid.CellType(lCoordinate) <> CDbl(lRefType) Then
                     Return False
                  End If

                  If lProviderResultGrid.CellIObjnm(lCoordinate) <> lRefIObjnm Then
                     Return False
                  End If
               Next
            Next
         Next
      Return True
   End Function

   Friend Sub New(ByVal iItem As BExExcelItem)
      ' Passes the item and the Excel window handle to the base menu.
      MyBase.New(iItem, CInt(BExConnect.ExcelApplication.HWNd))
   End Sub

   ''' -----------------------------------------------------------------------------
   ''' <summary>
   ''' Convert MenuArea selection into PreviewValues
   ''' </summary>
   ''' <param name="iParameter">BExParameter where the filter lines should be stored</param>
   ''' -----------------------------------------------------------------------------
   Private Sub CopySelectionToParameter(ByVal lSelector As SelUIDialog, ByRef iParameter As BExParameter)
      ' Filter indices start at 1; each selection writes five entries under one index, so two
      ' selections give indices 1 and 2 and ten entries.
      Dim liFilterIdx As Integer = 0
      For Each lSelection As ISelFullSelectedValue In lSelector.Selections

         liFilterIdx += 1

         iParameter.Add("FILTER_IOBJNM", liFilterIdx, lSelection.InfoObjectName)
         iParameter.Add("FILTER_VALUE_LOW_EXT", liFilterIdx, lSelection.ValueLowExt)
         iParameter.Add("FILTER_VALUE_HIGH_EXT", liFilterIdx, lSelection.ValueHighExt)
         iParameter.Add("FILTER_OPERATOR", liFilterIdx, lSelection.ValueOperator)
         iParameter.Add("FILTER_SIGN", liFilterIdx, lSelection.ValueSign)

      Next


   End Sub


   ''' <summary>
   ''' Adds expand-to-level only when the dimension's hierarchy is active.
   ''' </summary>
   Private Sub menuHierarchy(ByVal iAreas As Object, ByVal iDimension As BExDimension)
      If Not iDimension.HierarchyActive Then Exit Sub
      AddMenuItemExpandToLevel(iDimension)
   End Sub
#End Region

#Region "not promotionable members"
#End Region

End Class
