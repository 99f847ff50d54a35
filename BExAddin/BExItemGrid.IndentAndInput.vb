' Renders a grid item's result onto an Excel worksheet and reacts to sheet events.
' RenderIndentAndInput walks every cell of the clip area to set indent levels and, when protection
' is on, cell locking. It then calls RenderBuildInputBorderRectangles, which repeatedly calls
' RenderBordersBuildRectangle to cover inputable cells with rectangles and styles each one as
' input data. The two share a Hashtable of grid points that are already covered. RenderValues
' writes either formulas or the raw data array; the pFormula and pProtection flags it and the
' indent pass read are set by SetAttributes from item parameters.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Collections
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Partial Public Class BExItemGrid
    Inherits BExExcelItem

    ''' <summary>
    ''' Grid coordinates (vX, vY) run from the clip area's X1/Y1 and are shifted onto the sheet so
    ''' that X1/Y1 land on the item range's top-left cell.
    ''' </summary>
    Private Sub RenderIndentAndInput(ByVal iSheet As Object)
        Dim vCell As Object
        Dim vSheetRange As Object
        Dim vRangeRow As Integer
        Dim vRangeColumn As Integer
        Dim vInputable As Boolean
        Dim vLocked As Boolean
        Dim vColumn As Integer
        Dim vLockColumn As Integer
        Dim vX As Integer
        Dim vY As Integer
        Dim tickBegin As Double
        Dim vTickTemp As Double

        ' Ticks are 100-nanosecond units, so the elapsed values divided by 1,000,000 below are
        ' traced in tenths of a second.
        tickBegin = DateTime.Now.Ticks

        '0. Init

        vSheetRange = Me.Range(iSheet.Name, oRangeAddress)

        vRangeRow = vSheetRange.row
        vRangeColumn = vSheetRange.Column

        ' Locking is written only when the item has protection enabled; otherwise cells keep
        ' whatever Locked state they had.
        vLocked = pProtection
        '------1. Indent
        For vY = Me.oClipArea.Y1 To Me.oClipArea.Y2
            For vX = Me.oClipArea.X1 To Me.oClipArea.X2
                vCell = Nothing
                ' Only cells with a nonzero hierarchy level get an indent, so level-0 cells are
                ' left untouched.
                If CType(DataProvider.Result.Grid.TLevel(vX, vY), Integer) <> 0 Then
                    'the column is limited to 256
                    If vX - Me.oClipArea.X1 + vSheetRange.column > 256 Then
                        vColumn = 256
                    Else
                        vColumn = vX - Me.oClipArea.X1 + vRangeColumn
                    End If
                    vCell = iSheet.Cells(vY - Me.oClipArea.Y1 + vSheetRange.Row, vColumn)

                    'Render the cell
                    Try
                        ' A COMException from Excel is only traced, so one failing cell does not
                        ' stop the remaining indents.
                        vCell.indentLevel = CType(DataProvider.Result.Grid.TLevel(vX, vY), Integer)
                    Catch ex As COMException
                        Trace.WriteLine("BExItemGrid.RenderIndentAndInput 01: " & ex.Message)
                    End Try
                End If

                vInputable = DataProvider.Result.Grid.Inputable(vX, vY)
                If vLocked Then
                    Try
                        If vX - Me.oClipArea.X1 + vSheetRange.column > 256 Then
                            vLockColumn = 256
                        Else
                            vLockColumn = vX - Me.oClipArea.X1 + vRangeColumn
                        End If
                        vCell = iSheet.Cells(vY - Me.oClipArea.Y1 + vRangeRow, vLockColumn)
                        If vLocked Then
                            ' With protection on, inputable cells are unlocked and all other cells
                            ' locked, so only input cells stay editable on a protected sheet.
                            vCell.locked = Not (vInputable)
                        End If
                    Catch ex1 As COMException
                        Trace.WriteLine("BExItemGrid.RenderIndentAndInput: " & _
                            "Couldn't set lock propertye: " & _
                            iSheet.Cells(vY - Me.oClipArea.Y1 + vRangeRow, vLockColumn).Address)
                    End Try
                End If
            Next 'next vX (columns)
        Next 'next vY (rows)

        ' When the request supports new lines and the vertical clip mode is Full, the single row
        ' right below the data range is cleared and styled as input; e.g. a 10-row, 4-column
        ' DataRange gives relative row 11, columns 1 to 4.
        If DataProvider.Request.State.SupportsNewLines AndAlso Me.oClipArea.ClipModeY = BExClipArea.ClipMode.Full Then
            vCell = oClipArea.DataRange
            vSheetRange = Me.Range(Me.WorksheetName, vCell(vCell.Rows.Count + 1, 1).address & ":" & vCell(vCell.Rows.Count + 1, vCell.Columns.Count).address)
            vSheetRange.ClearContents()
            vSheetRange.Style = "SAPBEXinputData"
        End If

        BExPerformanceCounter.IncreaseRenderIndent(CLng(DateTime.Now.Ticks - tickBegin))
        vTickTemp = (DateTime.Now.Ticks - tickBegin) / 1000000
        Trace.WriteLine("RenderIndent: " & vTickTemp.ToString)
        '---------2. Buid border rectangles--------------------------

        tickBegin = DateTime.Now.Ticks

        'BEGIN MOD BW UIP 24.10.2003
        '2. create input rectangles
        RenderBuildInputBorderRectangles(vRangeRow, vRangeColumn, iSheet)
        'END MOD BW UIP 24.10.2003

        vTickTemp = (DateTime.Now.Ticks - tickBegin) / 1000000
        Trace.WriteLine("RenderBorders: " & vTickTemp.ToString)

    End Sub

    ''' <summary>
    ''' Grows a rectangle of inputable cells from the start cell: the width is the run of inputable
    ''' cells to the right on row iY. The height is the number of following rows that are inputable
    ''' across that whole width. The returned X/Y are sheet coordinates, not grid coordinates.
    ''' </summary>
    Private Function RenderBordersBuildRectangle(ByVal iRangeRow As Integer, ByVal iRangeColumn As Integer, ByVal iY As Integer, ByVal iX As Integer, ByVal cCellList As IDictionary, ByVal iMaxX As Integer, ByVal iMaxY As Integer) As Rectangle
        Dim vCellListWork As ArrayList
        Dim vCountEmpty As Integer
        Dim vRectangle As Rectangle
        Dim vCompleteScans As Integer

        ' return the width and height of a rectangle, starting with the cell in iY, iX,
        ' whose size cannot be larger than iMaxX * iMaxY

        If (iX - oClipArea.X1 + iRangeColumn > 256) Then
            vRectangle.X = 256
        Else
            vRectangle.X = iX - oClipArea.X1 + iRangeColumn
        End If
        vRectangle.Y = iY - Me.oClipArea.Y1 + iRangeRow

        'count the inputable cells to the right of the start cell
        For vColumnIndex As Integer = iX To iMaxX
            If DataProvider.Result.Grid.Inputable(vColumnIndex, iY) Then
                vCountEmpty = vCountEmpty + 1
            Else
                Exit For
            End If
        Next
        ' With no inputable start cell the default Rectangle is returned, whose Width of 0 tells
        ' the caller to skip it.
        If vCountEmpty = 0 Then Exit Function

        Dim vNoHoles As Boolean = True
        Dim vFirstPoint As Point
        vCellListWork = New ArrayList

        'test all further rows to find, how long the rectangle is 
        For vRowIndex As Integer = iY To iMaxY
            vCellListWork.Clear()
            For vColumnIndex As Integer = iX To iX + vCountEmpty - 1
                If DataProvider.Result.Grid.Inputable(vColumnIndex, vRowIndex) = False Then
                    ' vNoHoles is never reset, but the loop exits on the first incomplete row, so
                    ' rows below a hole are never added.
                    vNoHoles = False
                Else
                    vFirstPoint.X = vColumnIndex
                    vFirstPoint.Y = vRowIndex
                    vCellListWork.Add(vFirstPoint)
                End If
            Next
            If vNoHoles Then
                For Each vFirstPoint In vCellListWork
                    ' A new rectangle can extend into cells an earlier, differently shaped
                    ' rectangle already covers, and Hashtable.Add throws on a duplicate key, hence
                    ' the check.
                    If Not cCellList.Contains(CObj(vFirstPoint)) Then
                        cCellList.Add(CObj(vFirstPoint), CObj(vFirstPoint))
                    End If
                Next
                vCompleteScans = vCompleteScans + 1
            Else
                Exit For
            End If
        Next
        'adjust the rectangle size
        vRectangle.Width = vCountEmpty
        vRectangle.Height = vCompleteScans

        Return vRectangle

    End Function

    ''' <summary>
    ''' Scans the clip area row by row and starts a rectangle at each inputable cell that no earlier
    ''' rectangle covers. It then styles every rectangle on the sheet in a second pass, so Excel is
    ''' called once per rectangle rather than once per cell.
    ''' </summary>
    Private Sub RenderBuildInputBorderRectangles(ByVal iRangeRow As Integer, ByVal iRangeColumn As Integer, ByVal iSheet As Object)
        Dim rangeAddress As String
        Dim cellBorderRanges As New ArrayList
        Dim cellBorderRange As Object
        Dim newRectangle As Rectangle
        ' Sized to the whole grid so the covered-point set can hold every cell without growing.
        Dim cellList As New Hashtable(DataProvider.Result.Grid.Rows * DataProvider.Result.Grid.Columns)
        Dim vPoint As Point
        Dim vBorderRecs As New ArrayList
        Dim vTickStart As Long
        Dim vTickTemp As Double

        Dim maxy As Integer = oClipArea.Y2
        Dim maxx As Integer = oClipArea.X2
        vTickStart = DateTime.Now.Ticks
        '---------1. Buid border rectangles--------------------------
        '-------- for any inputable cell, that is not yet part of a rectangle:
        '          create a rectangle starting with the current cell, extending to the
        '          right up to the first cell that is not inputable and down to the
        '          last row, where all these cells are inputable
        For vY As Integer = Me.oClipArea.Y1 To maxy
            For vX As Integer = Me.oClipArea.X1 To maxx
                If DataProvider.Result.Grid.Inputable(vX, vY) Then
                    vPoint.X = vX
                    vPoint.Y = vY
                    ' Points are boxed as keys and compared by value, so the same X/Y from
                    ' RenderBordersBuildRectangle matches here.
                    If Not cellList.Contains(vPoint) Then
                        newRectangle = RenderBordersBuildRectangle(iRangeRow, iRangeColumn, vY, vX, cellList, maxx, maxy)
                        If newRectangle.Width > 0 Then
                            vBorderRecs.Add(newRectangle)
                        End If
                    End If
                End If
            Next
        Next
        vTickTemp = (DateTime.Now.Ticks - vTickStart) / 1000000
        Trace.WriteLine("RenderBuildInputRectangles1: " & CStr(vTickTemp))



        vTickStart = DateTime.Now.Ticks


        ' style the input ranges built above

        For Each newRectangle In vBorderRecs
            ' The rectangle already holds sheet coordinates; the bottom-right cell is X+Width-1
            ' and Y+Height-1.
            cellBorderRange = iSheet.range(iSheet.cells(newRectangle.Y, newRectangle.X), iSheet.cells(newRectangle.Y + newRectangle.Height - 1, newRectangle.X + newRectangle.Width - 1))
            cellBorderRange.style = "SAPBEXinputData"
            rangeAddress = cellBorderRange.address
            cellBorderRanges.Add(rangeAddress)
        Next

        vTickTemp = (DateTime.Now.Ticks - vTickStart) / 1000000
        Trace.WriteLine("RenderBuildInputRectangles2: " & CStr(vTickTemp))

    End Sub

    Private Function RenderValues() As Boolean

        Dim tickBegin As Long
        Dim vDataRange As Object
        Dim vTickTemp As Double

        Try

            tickBegin = DateTime.Now.Ticks

            ' An empty grid in either dimension writes the no-data text into the item's range
            ' instead of values.
            If DataProvider.Result.Grid.Rows > 0 And DataProvider.Result.Grid.Columns > 0 Then
                'BEGIN MOD BW CLIP AREA 13.03.2006
                'BEGIN MOD BW UIP 11.07.2004
                If pFormula Then
                    FillGridWithFormula()

                    vTickTemp = (DateTime.Now.Ticks - tickBegin) / 1000000
                    Trace.WriteLine("RenderValues: " & vTickTemp.ToString)

                    'This means we have to early exit
                    Return False
                End If
                'END MOD BW UIP 11.07.2004

                vDataRange = Me.oClipArea.DataRange
                ' The clip area's slice of the result is assigned as one 2-D array, so the whole
                ' range is written in a single Excel call.
                vDataRange.Value = CType(DataProvider.Result.Grid.Data(Me.oClipArea.Y1, Me.oClipArea.X1, Me.oClipArea.Y2, Me.oClipArea.X2), Object(,))
                'END MOD BW CLIP AREA 13.03.2006

                vTickTemp = (DateTime.Now.Ticks - tickBegin) / 1000000
                Trace.WriteLine("RenderValues: " & vTickTemp.ToString)
            Else

                Me.Range(Worksheet.Name, oRangeAddress).Value = BExAddInTexts.NoApplicableData

                vTickTemp = (DateTime.Now.Ticks - tickBegin) / 1000000
                Trace.WriteLine("RenderValues: " & vTickTemp.ToString)
            End If

        Catch ex As NullReferenceException
            Trace.WriteLine("BExItemGrid.RenderValues: " & ex.Message)
            Trace.Flush()
        End Try

    End Function

    ''' <summary>
    ''' Each flag becomes True only when its parameter is exactly "X"; any other value, including an
    ''' empty one, sets it False.
    ''' </summary>
    Protected Overrides Sub SetAttributes(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)

        MyBase.SetAttributes(iParameter)

        If iParameter.Item("FORMULA") = "X" Then
            pFormula = True
        Else
            pFormula = False
        End If

        If iParameter.Item("HIERARCHY_ICONS") = "X" Then
            pDisplayHierarchyIcons = True
        Else
            pDisplayHierarchyIcons = False
        End If

        If iParameter.Item("SORT_ICONS") = "X" Then
            pDisplaySortIcons = True
        Else
            pDisplaySortIcons = False
        End If

        If iParameter.Item("FORMULA") = "X" Then
            pFormula = True
        Else
            pFormula = False
        End If

        If iParameter.Item("FORMAT") = "X" Then
            pFormat = True
        Else
            pFormat = False
        End If

        If iParameter.Item("NAVIGATION") = "X" Then
            pNavigation = True
        Else
            pNavigation = False
        End If

        If iParameter.Item("AUTOFIT") = "X" Then
            pAutoFit = True
        Else
            pAutoFit = False
        End If

        If iParameter.Item("ADJUST_PRINT_AREA") = "X" Then
            pAdjustPrintArea = True
        Else
            pAdjustPrintArea = False
        End If

        If iParameter.Item("PROTECTION") = "X" Then
            pProtection = True
        Else
            pProtection = False
        End If

        ' The clip area reads its own settings from the same parameter set.
        oClipArea.SetAttributes(iParameter)

        ' The chart list is rebuilt on every call, so repeated calls do not accumulate entries.
        pCharts.Clear()

        Dim vChartDescription As BExChart.ChartDescription

        Dim vDict As IDictionary = iParameter.ItemList("CHART")
        Dim vKey As Integer

        ' Each key of the CHART list is used to look up both the chart name and its sheet name.
        For Each vKey In vDict.Keys
            vChartDescription.ChartName = iParameter.Item("CHART", vKey)
            vChartDescription.SheetName = iParameter.Item("CHART_SHEET", vKey)

            pCharts.Add(vChartDescription)

        Next

    End Sub

    Friend Sub SetIsToBeDeleted()

        pIsToBeDeleted = True

    End Sub

    ''' <summary>
    ''' iX and iY are zero-based offsets from the item range's top-left cell; e.g. iX=2, iY=1 writes
    ''' one row down and two columns right.
    ''' </summary>
    Public Sub SetValue(ByVal iX As Integer, ByVal iY As Integer, ByVal iValue As Object)

        Dim vSheetRange As Object

        vSheetRange = Me.Range(Worksheet.Name, oRangeAddress)
        Worksheet.Range(Worksheet.Cells(vSheetRange.Row + iY, vSheetRange.Column + iX), Worksheet.Cells(vSheetRange.Row + iY, vSheetRange.Column + iX)).value = iValue

    End Sub

    ''' <summary>
    ''' Acts only when the clicked range lies inside this item's range; the default Excel menu is
    ''' then cancelled even if nothing is shown.
    ''' </summary>
    Public Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef eCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick

        Dim vX As Integer
        Dim vY As Integer
        Dim vMenu As BExItemGridContextMenu

        Try
            If BExExcelItem.IsSubSet(Me.Range, Me.Range(iSheetName, iRangeAddress)) Then
                eCancel = True

                ' While background threads are busy no menu is shown, but the default menu stays
                ' suppressed.
                If BExThreads.IsBusy Then Exit Sub
                vX = Cursor.Position.X
                vY = Cursor.Position.Y
                vMenu = New BExItemGridContextMenu(Me)
                ' Outside design mode the context menu appears only when navigation is enabled; in
                ' design mode the design menu is shown regardless.
                If Not BExMenu.DesignMode Then
                    If Me.Navigation Then
                        vMenu.ShowContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, vX, vY)
                    End If
                Else
                    vMenu.ShowDesignContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, vX, vY)
                End If

            End If

        Catch ex As IndexOutOfRangeException
            Trace.WriteLine("BExItemGrid.Sheet_BeforeRightClick: " & ex.Message)
        End Try

    End Sub

End Class
