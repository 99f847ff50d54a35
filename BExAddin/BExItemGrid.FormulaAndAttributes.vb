' Writes a query result grid into the worksheet as Excel formulas, turns the grid item's settings
' into name/value attributes, maps sheet cells to grid coordinates, and reacts to double-clicks
' with navigation. FillGridWithFormula has two paths: a formattable request gets BexGetCellData
' formulas keyed on structure members, and any other request gets get/set formulas that point at
' the header cells of the item's own range. Both paths fill a string array sized from the result
' grid and assign it to the clip area's DataRange. Then, depending on Formula, they either freeze
' the results as values or force a full recalculation. GetSelectedValues depends on
' GetItemCoordinates, which offsets base coordinates by the clip area origin.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication

Partial Public Class BExItemGrid
    Inherits BExExcelItem

    ''' <summary>
    ''' Builds one formula or literal string per grid cell and writes them in a single assignment,
    ''' so the array bounds must match the grid's Rows and Columns.
    ''' </summary>
    Private Sub FillGridWithFormula()

        ' define the constants
        Dim lDataContainsFormula As Boolean = False

        ' These flags choose which header arguments the final formula carries; once set to True
        ' they stay True for every later cell in the loops.
        Dim lRowHeaderContainsRefence As Boolean = False
        ' Uses the list separator of the Excel connection so the generated formulas parse in the
        ' user's locale, e.g. ";" instead of ",".
        Dim cSeparator As String = BExConnect.ListSeparator

        ' Maybe we are requested to format the grid.  By doing this, we map
        ' back the grid as is it is currently displayed within the Excel workbook.
        ' Therefore, we're not using OnFormat to do the format stuff, because in
        ' other situations this is rather a downmapping.  Here, the user explicitly
        ' requests an upmap.
        If DataProvider.Request.IsFormattable Then

            Dim lDataFormula(,) As String
            ' The array is indexed (row, column) and zero-based; a grid of 3 rows and 4 columns
            ' gives bounds (2, 3).
            ReDim lDataFormula(DataProvider.Result.Grid.Rows - 1, DataProvider.Result.Grid.Columns - 1)
            ' The top-left corner, where row and column headers meet, holds an empty string.
            lDataFormula.SetValue("", 0, 0)


            ' fill the value-structure
            Dim lMember As BExMember
            Dim lDataMember As BExMember

            ' fill the column structure members
            For Each lMember In DataProvider.Request.Dimensions.StructureColumns.Members
                ' Column structure members fill row 0 at their Position with an empty row
                ' argument; member "M1", separator ";" and provider "DP1" give
                ' =BexGetCellData("M1";"";"DP1").
                lDataFormula.SetValue(String.Concat("=BexGetCellData(""", lMember.Member, """", cSeparator, """", """", cSeparator, """", DataProvider.Name, """", ")"), 0, lMember.Position)
            Next
            For Each lMember In DataProvider.Request.Dimensions.StructureRows.Members
                ' Row structure members fill column 0 with the empty argument first; member "R1"
                ' gives =BexGetCellData("";"R1";"DP1").
                lDataFormula.SetValue(String.Concat("=BexGetCellData(""""" + cSeparator, """", lMember.Member, """", cSeparator, """", DataProvider.Name, """)"), lMember.Position, 0)
            Next

            ' Body cells pair every row member with every column member, passing the column member
            ' first and the row member second.
            For Each lDataMember In DataProvider.Request.Dimensions.StructureRows.Members
                For Each lMember In DataProvider.Request.Dimensions.StructureColumns.Members
                    Dim lData As Object = DataProvider.GetCellDataFromXY(lMember.Member, lDataMember.Member)
                    Try
                        ' A value that cannot be converted to Double raises InvalidCastException;
                        ' the Catch still writes a formula, so non-numeric cells do not abort the
                        ' loop.
                        Dim lDataD As Double = CDbl(lData)
                        lDataFormula.SetValue(String.Concat("=BexGetCellData(""", lMember.Member, """", cSeparator, """", lDataMember.Member, """", cSeparator, """", DataProvider.Name, """)"), lDataMember.Position, lMember.Position)
                    Catch ex As InvalidCastException
                        lDataFormula.SetValue(String.Concat("=BexGetCellData(""", lMember.Member, """", cSeparator, """", lDataMember.Member, """", cSeparator, """", DataProvider.Name, """)"), lDataMember.Position, lMember.Position)
                    End Try
                Next
            Next

            Dim cdata = oClipArea.DataRange
            ' Assigning the whole 2-D array writes every formula in one Excel call instead of one
            ' call per cell.
            cdata.Formula = lDataFormula

            ' If Formula is off, reading Value and writing it back replaces each formula with its
            ' computed result and leaves plain values in the cells.
            If Me.Formula = False Then
                cdata.value = cdata.value
            Else
                ' Otherwise a full recalculation makes all the newly written formulas evaluate at
                ' once.
                BExConnect.ExcelApplication.calculatefull()
            End If

            cdata.Columns.AutoFit()
            ' Stores the address that was actually written so later operations find the grid.
            RangeAddress = cdata.Address
            Worksheet.Application.DisplayAlerts = False
            Worksheet.Application.DisplayAlerts = True

        Else

            ' Same (row, column) layout as above, but Grid.Data and Grid.Inputable are indexed
            ' (column, row), so the indices are swapped when reading.
            Dim lDataFormula(,) As String
            ReDim lDataFormula(DataProvider.Result.Grid.Rows - 1, DataProvider.Result.Grid.Columns - 1)

            ' FirstDataCell.X is the first data column and FirstDataCell.Y the first data row;
            ' cells before either of them are headers.
            Dim lFirstDataCell As Drawing.Point = DataProvider.Result.Grid.FirstDataCell

            ' Vorberechnung um Formeln zu optimieren
            Dim lDimensionIndex As BExGrid.BExAxisIndexDimension
            ' Sheet column and row of the range's top-left cell; adding grid offsets to them keeps
            ' header references below column 257 and row 65534.
            Dim lDoneFirst As Integer = CInt(Range.column)
            Dim lDoneFirsty As Integer = CInt(Range.row)

            Dim lBExCallFormula As String

            For lColumno As Integer = 0 To DataProvider.Result.Grid.Columns - 1 ' 2003
                For lRowo As Integer = 0 To DataProvider.Result.Grid.Rows - 1 ' 2003

                    ' Header cells are written as literal text rather than formulas.
                    If lColumno < lFirstDataCell.X Or lRowo < lFirstDataCell.Y Then

                        ' Die Datenzelle nur in Hochkommas einfassen
                        lBExCallFormula = DataProvider.Result.Grid.Data(lColumno, lRowo)
                        ' Text without a leading apostrophe gets one here, and the next line adds
                        ' one more: "Sales" becomes "''Sales" and "'Sales" also becomes "''Sales".
                        If lBExCallFormula.StartsWith("'") = False Then
                            lBExCallFormula = String.Concat("'", lBExCallFormula)
                        End If
                        lBExCallFormula = String.Concat("'", lBExCallFormula)

                    Else


                        Dim lRowHeaderBExCallFormula As String
                        Dim lColumnHeaderBExCallFormula As String
                        lRowHeaderBExCallFormula = ""
                        lColumnHeaderBExCallFormula = ""

                        ' ''''''''''''''' RowHeaders '''''''''''''''
                        Dim lFirstCell As Drawing.Point = DataProvider.Result.Grid.FirstDataCell
                        ' With no header rows above the data (Y = 0), the formula gets no row
                        ' header argument.
                        If lFirstCell.Y = 0 Then
                            lRowHeaderBExCallFormula = ""
                        Else


                            Dim lDimensionDescriptionF As String = ""

                            ' Row header references are built only when the sheet column stays
                            ' within 256 columns.
                            If lDoneFirst + lColumno < 257 Then ' 2003 n

                                ' For each row dimension this takes the header cell in the same
                                ' column at row Index + 1 of the range, with the row absolute and
                                ' the column relative; indices 0 and 1 in column C give "C$1;C$2".
                                For Each lDimensionIndex In DataProvider.Result.Grid.RowDimensionIndices
                                    lRowHeaderContainsRefence = True

                                    If lDoneFirsty + lDimensionIndex.Index < 65535 - 1 Then

                                        If lDimensionDescriptionF = "" Then
                                            lDimensionDescriptionF = Range.cells(lDimensionIndex.Index + 1, lColumno + 1).address(True, False)
                                        Else
                                            lDimensionDescriptionF = String.Concat(lDimensionDescriptionF, cSeparator, Range.cells(lDimensionIndex.Index + 1, lColumno + 1).address(True, False))
                                        End If
                                    End If
                                Next lDimensionIndex
                            End If

                            ' If no reference was collected, the argument becomes "" so the
                            ' formula still has an argument in that position.
                            If lDimensionDescriptionF = "" Then
                                lDimensionDescriptionF = String.Concat("""", """")
                            End If
                            lRowHeaderBExCallFormula = lDimensionDescriptionF
                        End If
                        ' ''''''''''''''' /RowHeaders '''''''''''''''

                        ' ''''''''''''''' ColumnHeaders '''''''''''''''
                        lFirstCell = DataProvider.Result.Grid.FirstDataCell
                        ' Column headers mirror the row case: cells in the same row at column
                        ' Index + 1, with the column absolute, e.g. "$A5;$B5".
                        If lFirstCell.X = 0 Then
                            lColumnHeaderBExCallFormula = ""
                        Else
                            Dim lDimensionDescriptionF As String = ""
                            For Each lDimensionIndex In DataProvider.Result.Grid.ColumnDimensionIndices
                                lDataContainsFormula = True

                                If lDimensionDescriptionF = "" Then
                                    lDimensionDescriptionF = Range.cells(lRowo + 1, lDimensionIndex.Index + 1).address(False, True)
                                Else
                                    lDimensionDescriptionF = String.Concat(lDimensionDescriptionF, cSeparator, Range.cells(lRowo + 1, lDimensionIndex.Index + 1).address(False, True))
                                End If
                            Next lDimensionIndex
                            If lDimensionDescriptionF = "" Then
                                lDimensionDescriptionF = String.Concat("""", """")
                            End If
                            lColumnHeaderBExCallFormula = lDimensionDescriptionF
                        End If


                        Dim lSetOrGetData As String
                        ' Inputable cells get the cSetData prefix plus the current value; group
                        ' separators are removed and an empty value becomes 0, so "1,234.5" with
                        ' "," grouping is passed as 1234.5.
                        If DataProvider.Result.Grid.Inputable(lColumno, lRowo) Then ' Is it inputable?
                            lSetOrGetData = cSetData
                            Dim lStrValue As String = DataProvider.Result.Grid.Data(lColumno, lRowo).ToString().Replace(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator, "")
                            If lStrValue = "" Then lStrValue = "0"
                            lSetOrGetData = String.Concat(lSetOrGetData, lStrValue, cSeparator)
                        Else ' neither is a formula created nor is the cell inputable
                            ' Cells that cannot take input get only the cGetData prefix.
                            lSetOrGetData = cGetData
                        End If


                        ' Four combinations decide the arguments; with both header kinds and
                        ' provider "DP1" the result is "=" + prefix + "DP1";C$1;$A5) with the name
                        ' in quotes.
                        If lDataContainsFormula Then
                            If lRowHeaderContainsRefence Then
                                ' ColumnHeader and RowHeader
                                lBExCallFormula = String.Concat("=", lSetOrGetData, """", DataProvider.Name, """", cSeparator, lRowHeaderBExCallFormula, cSeparator, lColumnHeaderBExCallFormula, ")")
                            Else
                                ' ColumnHeader only
                                lBExCallFormula = String.Concat("=", lSetOrGetData, """", DataProvider.Name, """", cSeparator, lColumnHeaderBExCallFormula, ")")
                            End If
                        Else
                            If lRowHeaderContainsRefence Then
                                'RowHeader only
                                lBExCallFormula = String.Concat("=", lSetOrGetData, """", DataProvider.Name, """", cSeparator, lRowHeaderBExCallFormula, ")")
                            Else
                                'Kein Formel
                                lBExCallFormula = String.Concat("=", lSetOrGetData, """", DataProvider.Name, """)")
                            End If
                        End If

                    End If

                    ' Stored at (row, column), which transposes the (column, row) loop indices
                    ' into Excel's layout.
                    lDataFormula.SetValue(lBExCallFormula, lRowo, lColumno)
                Next 'lrowo
            Next 'LKOLOO


            ' Same write-and-freeze-or-recalculate step as the formattable branch, but without
            ' AutoFit.
            Dim cdata = oClipArea.DataRange
            cdata.Formula = lDataFormula

            If Me.Formula = False Then
                cdata.value = cdata.value
            Else
                BExConnect.ExcelApplication.calculatefull()
            End If
            RangeAddress = cdata.Address
            Worksheet.Application.DisplayAlerts = False
            Worksheet.Application.DisplayAlerts = True


        End If


    End Sub


    ''' <summary>
    ''' Flattens the base class attributes, the boolean settings as "X" or "", the clip area's
    ''' attributes and the chart list into one array for serialization.
    ''' </summary>
    Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()

        Dim lItemAttributes As ArrayList = New ArrayList
        Dim lItemProp As BExDeSer_ItemProp

        'add the range attributes from the base class
        Try
            Dim lChartDesc As BExChart.ChartDescription
            Dim index As Integer = 1


            ' Base attributes come first, so the item's own attributes follow them in the output.
            lItemAttributes.AddRange(MyBase.GetAttributes())

            With lItemProp
                .Name = "FORMAT"
                If pFormat Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)

                .Name = "SORT_ICONS"
                If pDisplaySortIcons Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)

                .Name = "HIERARCHY_ICONS"
                If pDisplayHierarchyIcons Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)

                .Name = "NAVIGATION"
                If pNavigation Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)

                .Name = "AUTOFIT"
                If pAutoFit Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)

                .Name = "FORMULA"
                If pFormula Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)
            End With

            ' The clip area appends its own attributes to the same list, between the flags and the
            ' charts.
            oClipArea.GetAttributes(lItemAttributes)

            If Not pCharts Is Nothing Then
                For Each lChartDesc In pCharts
                    With lItemProp
                        .Name = "CHART"
                        ' Charts are numbered from 1, so two charts give CHART and CHART_SHEET
                        ' entries with Index 1 and then 2.
                        .Index = index
                        .Value = lChartDesc.ChartName
                        lItemAttributes.Add(lItemProp)

                        .Name = "CHART_SHEET"
                        .Index = index
                        .Value = lChartDesc.SheetName
                        lItemAttributes.Add(lItemProp)
                    End With
                    index += 1
                Next
            End If

            With lItemProp
                ' Index is set back to 0 because the chart loop may have left it at the last chart
                ' number.
                .Index = 0

                .Name = "ADJUST_PRINT_AREA"
                If pAdjustPrintArea Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)

                .Name = "PROTECTION"
                If pProtection Then
                    .Value = "X"
                Else
                    .Value = ""
                End If
                lItemAttributes.Add(lItemProp)
            End With

            ' Passing the element type makes ToArray return a typed array that can be returned as
            ' BExDeSer_ItemProp().
            Return lItemAttributes.ToArray(GetType(BExDeSer_ItemProp))
        Catch ex As Exception
            ' Any failure is reported through RaiseXMessage, and Nothing is returned, so callers
            ' must handle a missing array.
            BExXMessage.RaiseXMessage(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Converts sheet coordinates to grid coordinates by adding the clip area origin to the base
    ''' result; a base result of (2, 3) with X1 = 1 and Y1 = 2 gives (3, 5).
    ''' </summary>
    Public Overrides Function GetItemCoordinates(ByVal iRangeX As Integer, ByVal iRangeY As Integer) As System.Drawing.Point
        Dim lPoint As System.Drawing.Point = MyBase.GetItemCoordinates(iRangeX, iRangeY)
        lPoint.X += oClipArea.X1
        lPoint.Y += oClipArea.Y1
        GetItemCoordinates = lPoint
    End Function


    ''' <summary>
    ''' Turns every cell of a late-bound Excel selection into an include filter holding the cell's
    ''' value and node name.
    ''' </summary>
    Protected Function GetSelectedValues(ByVal iRange As Object) As System.Collections.ICollection
        Dim lSelectedValues As System.Collections.IList = New ArrayList

        Dim lStartCell As Point = GetItemCoordinates(iRange.Column, iRange.Row)
        Dim lX As Integer
        Dim lY As Integer

        Dim lCurrentCellCoordinates As Point

        Dim lHeaderFilter As BExFilters.BexFilterDescription

        ' Columns are walked in the outer loop, so filters are collected column by column; an
        ' entry that Contains already finds in the list is not added again.
        For lX = lStartCell.X To CInt(lStartCell.x + iRange.columns.count - 1)
            For lY = lStartCell.Y To CInt(lStartCell.y + iRange.rows.count - 1)
                lCurrentCellCoordinates.X = lX
                lCurrentCellCoordinates.Y = lY
                lHeaderFilter.Value = DataProvider.Result.Grid.CellValue(lCurrentCellCoordinates)
                lHeaderFilter.NodeName = DataProvider.Result.Grid.CellNodeIObjnm(lCurrentCellCoordinates.X, lCurrentCellCoordinates.Y)
                lHeaderFilter.Sign = BExFilters.BExSign.cIncludes
                If lSelectedValues.Contains(lHeaderFilter) = False Then
                    lSelectedValues.Add(lHeaderFilter)
                End If
            Next
        Next

        Return lSelectedValues
    End Function

#Region "OnDoubleClick"

    ''' <summary>
    ''' Returns the larger argument; on a tie it returns iY.
    ''' </summary>
    Private Shared Function Max(ByVal iX As Integer, ByVal iY As Integer) As Integer
        If iX > iY Then
            Max = iX
        Else
            Max = iY
        End If
    End Function
    ''' <summary>
    ''' Returns the smaller argument; on a tie it returns iX.
    ''' </summary>
    Private Shared Function Min(ByVal iX As Integer, ByVal iY As Integer) As Integer
        If iX > iY Then
            Min = iY
        Else
            Min = iX
        End If
    End Function
    ''' <summary>
    ''' Only double-clicks inside this item's range are handled; setting cCancel suppresses Excel's
    ''' own double-click action, such as in-cell editing.
    ''' </summary>
    Private Sub OnDoubleClick(ByVal iSheetName As String, ByVal iAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.DoubleClick
        If BExExcelItem.IntersectsWith(Me.Range(iSheetName, iAddress), Me.Range) Then
            ' Navigation off, no server connection or no server state each cancel the double-click
            ' without doing anything else.
            If Not Navigation Then
                cCancel = True
            ElseIf Not CommunicationFactory.Connected Then
                cCancel = True
            ElseIf Me.Application.ServerStateExists = False Then
                cCancel = True
            Else
                ' Turns the clicked cell into a zero-based offset within the range; a range
                ' starting at column 3 and a click in column 5 give X = 2.
                Dim lStartCol As Integer = CInt(Me.Range(iSheetName, iAddress).Column - Me.Range.Column + 1)
                Dim lStartRow As Integer = CInt(Me.Range(iSheetName, iAddress).Row - Me.Range.Row + 1)
                Dim lNodePoint As Point
                lNodePoint.X = lStartCol - 1
                lNodePoint.Y = lStartRow - 1

                If Not Me.DataProvider Is Nothing Then
                    If Not Me.DataProvider.Result Is Nothing Then
                        Dim lTyp As BExGrid.BExCellType = Me.DataProvider.Result.Grid.CellType(lNodePoint)
                        ' On header key cells, the dimension under the clicked cell is expanded
                        ' and re-rendered through BExThreads.Execute.
                        If lTyp = BExGrid.BExCellType.cHeaderKeyReadyForInput Or lTyp = BExGrid.BExCellType.cHeaderKeyReadyForNoInput Then
                            Dim im_MainDimension As BExDimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lNodePoint))
                            Dim lExecutor As BExThreads.BExExecuter = New BExItemNavBlock.ExpandAndRenderExcecuter(im_MainDimension)
                            Call BExThreads.Execute(lExecutor)
                        ElseIf lTyp = BExGrid.BExCellType.cFolder Or lTyp = BExGrid.BExCellType.cLeaf Or lTyp = BExGrid.BExCellType.cResult Then

                            ' On folder, leaf or result cells, the clicked value becomes a single
                            ' include filter, and the dimension is filtered, collapsed and
                            ' re-rendered.
                            Dim im_MainDimension As BExDimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lNodePoint))

                            Dim lFilters As ArrayList = New ArrayList()
                            Dim lFilter As BExFilters.BexFilterDescription
                            lFilter.Value = Me.DataProvider.Result.Grid.CellValue(lNodePoint)
                            lFilter.NodeName = Me.DataProvider.Result.Grid.CellNodeIObjnm(lNodePoint.X, lNodePoint.Y)
                            lFilter.Sign = BExFilters.BExSign.cIncludes

                            lFilters.Add(lFilter)
                            Dim lExecutor As BExThreads.BExExecuter = New FilterCollapseAndRenderExcecuter(im_MainDimension, lFilters)
                            Call BExThreads.Execute(lExecutor)
                        ElseIf lTyp = BExGrid.BExCellType.cDataCell Then
                            Dim myBExCell As BExCell = Me.DataProvider.Result.Grid.Cell(lNodePoint)
                            If Not myBExCell Is Nothing Then
                                ' The wait cursor stays on while the modal dialog is open and is
                                ' reset after ShowDialog returns.
                                BExConnect.Cursor = BExConnect.MousePointer.Wait
                                Dim fDisplayCurrentQueryDataInWindow As BExHWindQueryProperties

                                fDisplayCurrentQueryDataInWindow = New BExHWindQueryProperties(Me.DataProvider)
                                fDisplayCurrentQueryDataInWindow.ShowDialog()

                                BExConnect.Cursor = BExConnect.MousePointer.Default
                            End If

                        ElseIf lTyp = BExGrid.BExCellType.cComponent Then
                            ' Component cells open the same dialog without checking for a BExCell
                            ' or changing the cursor.
                            Dim fDisplayCurrentQueryDataInWindow As BExHWindQueryProperties
                            fDisplayCurrentQueryDataInWindow = New BExHWindQueryProperties(Me.DataProvider)
                            fDisplayCurrentQueryDataInWindow.ShowDialog()
                        End If
                        ' Whenever a result exists the default action is cancelled, whatever the
                        ' cell type; with no DataProvider or Result, cCancel is left as it was.
                        cCancel = True
                    End If
                End If
            End If ' CanBeExecuted
        End If ' Intersects
    End Sub
#End Region

End Class 'BExItemGrid
