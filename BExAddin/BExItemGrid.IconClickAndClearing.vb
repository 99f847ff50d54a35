' Handles clicks, selections, value help and pre-render clearing for a grid item placed on an
' Excel sheet. An icon click carries a command string split at its first colon, plus a shape id.
' From these, the handler either toggles a characteristic's drill state or applies a key, text,
' attribute or value sort to the data provider's request, then calls FrontendUpdate and Render. A
' selection inside the grid's data range shows a planning balloon when any selected cell is
' inputable, and F4 writes values picked in a value help window into the selected cells. Clearing
' before a render empties the current, old, data and named ranges, removes the icon shapes and
' clears the cells kept for new lines.
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Core
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.common
Imports dramevel.bi.et.analyzer.ui.common
Imports dramevel.bi.et.analyzer.api

Partial Public Class BExItemGrid : Inherits BExExcelItem

    '==========================================================================
    Protected Overrides Sub OnIconClickThreaded(ByVal iShape As BExShape)

        Dim intIndex1 As Integer
        Dim strValue() As String = New String(2) {}
        Dim strDimension1 As String
        Dim strDimension2 As String
        Dim strCharacteristic As String
        Dim pStrID As String

        System.Diagnostics.Trace.WriteLine("onIconClick BExItemGrid")
        pStrID = iShape.Command
        ' The command must contain a colon: the part before the first colon picks the action or
        ' dimension and the rest is the characteristic, so "DIM1:CHAR1" gives strDimension1 "DIM1"
        ' and strCharacteristic "CHAR1"; with no colon IndexOf gives -1 and Substring(0, -1)
        ' throws.
        intIndex1 = pStrID.IndexOf(":")
        strCharacteristic = pStrID.Substring(intIndex1 + 1)
        strDimension1 = pStrID.Substring(0, intIndex1)

        ' The shape id is compared with the image file names below to tell the expand and collapse
        ' icons apart from the sort commands.
        strDimension2 = iShape.Id

        If Not Application.ServerStateExists Then 'always sure that disconnect from within addin sets this flag to true
            'needed in ViewServices tests if user logs off in Excel after Exit button has been pressed 
            'Check State must be the first access to the net in this method
            BExMenu.Refresh() 'let only put disconnect in BExItemGrid because starting from here will call the handler onbeginevent, which will disconnect
            Exit Sub 'disconnect will call again iconclick iff the user really wants to disconnect, the onbegin event and the OnIconClick event is fired
        End If
        ' Without a connection the click is ignored, so the request is left unchanged.
        If Not dramevel.bi.et.Communication.CommunicationFactory.Connected Then Exit Sub

        ' The expand icon sets drill state "C" on the characteristic inside dimension
        ' strDimension1 and the collapse icon sets "E"; in every branch FrontendUpdate then runs
        ' before Render, so the sheet is redrawn from the changed request.
        If strDimension2 = BExSharedImageList.FileName(BExSharedImageList.BExImage.Expand) Then
            DataProvider.Request.Dimensions(strDimension1).SetDrillState(strCharacteristic, "C")
            ' wenn ich einmal draufklicke, dann wird die Achse als einzige Dimension aufgeschlagen
            ' abgearbeitet
            Application.FrontendUpdate(False, False)
            Application.Render()
        ElseIf strDimension2 = BExSharedImageList.FileName(BExSharedImageList.BExImage.Collapse) Then
            DataProvider.Request.Dimensions(strDimension1).SetDrillState(strCharacteristic, "E")
            Application.FrontendUpdate(False, False)
            Application.Render()
        ElseIf strDimension1 = cCmdSortKeyAscending Then            ' cCmdSortKeyAscending 
            If Navigation Then
                Dim xDimension As BExDimension
                xDimension = DataProvider.Request.Dimensions(strCharacteristic)
                ' The attribute argument is empty here, unlike the attribute sort branches, which
                ' pass the attribute taken from the command.
                xDimension.Sort(BExDimension.BExSortType.SortKey, BExDimension.BExSortDirection.Ascending, "")
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortTextAscending Then           ' cCmdSortTextAscending
            If Navigation Then
                Dim xDimension As BExDimension
                xDimension = DataProvider.Request.Dimensions(strCharacteristic)
                xDimension.Sort(BExDimension.BExSortType.SortText, BExDimension.BExSortDirection.Ascending, "")
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortKeyDescending Then           ' cCmdSortKeyDescending 
            If Navigation Then
                Dim xDimension As BExDimension
                xDimension = DataProvider.Request.Dimensions(strCharacteristic)
                xDimension.Sort(BExDimension.BExSortType.SortKey, BExDimension.BExSortDirection.Descending, "")
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortTextDescending Then          ' cCmdSortTextDescending
            If Navigation Then
                Dim xDimension As BExDimension
                xDimension = DataProvider.Request.Dimensions(strCharacteristic)
                xDimension.Sort(BExDimension.BExSortType.SortText, BExDimension.BExSortDirection.Descending, "")
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortAttributeKeyAscending Then   ' cCmdSortAttributeKeyAscending
            If Navigation Then
                Dim strTempIndex As String
                Dim strTempAttribute As String
                Dim strTempDimension As String
                Dim xDimension As BExDimension
                ' Attribute sorts carry a second colon: the remainder is split again, so
                ' "CMD:DIM:ATTR" gives dimension "DIM" and attribute "ATTR"; the four attribute
                ' branches differ only in sort type and direction.
                strTempIndex = strCharacteristic.IndexOf(":")
                strTempAttribute = strCharacteristic.Substring(CType(strTempIndex, Double) + 1)
                strTempDimension = strCharacteristic.Substring(0, CType(strTempIndex, Integer))
                xDimension = DataProvider.Request.Dimensions(strTempDimension)
                xDimension.Sort(BExDimension.BExSortType.SortKey, BExDimension.BExSortDirection.Ascending, strTempAttribute)
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortAttributeTextAscending Then   ' cCmdSortAttributeTextAscending
            If Navigation Then
                Dim strTempIndex As String
                Dim strTempAttribute As String
                Dim strTempDimension As String
                Dim xDimension As BExDimension
                strTempIndex = strCharacteristic.IndexOf(":")
                strTempAttribute = strCharacteristic.Substring(CType(strTempIndex, Double) + 1)
                strTempDimension = strCharacteristic.Substring(0, CType(strTempIndex, Integer))
                xDimension = DataProvider.Request.Dimensions(strTempDimension)
                xDimension.Sort(BExDimension.BExSortType.SortText, BExDimension.BExSortDirection.Ascending, strTempAttribute)
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortAttributeKeyDescending Then   ' cCmdSortAttributeKeyDescending
            If Navigation Then
                Dim strTempIndex As String
                Dim strTempAttribute As String
                Dim strTempDimension As String
                Dim xDimension As BExDimension
                strTempIndex = strCharacteristic.IndexOf(":")
                strTempAttribute = strCharacteristic.Substring(CType(strTempIndex, Double) + 1)
                strTempDimension = strCharacteristic.Substring(0, CType(strTempIndex, Integer))
                xDimension = DataProvider.Request.Dimensions(strTempDimension)
                xDimension.Sort(BExDimension.BExSortType.SortKey, BExDimension.BExSortDirection.Descending, strTempAttribute)
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortAttributeTextDescending Then   ' cCmdSortAttributeTextDescending
            If Navigation Then
                Dim strTempIndex As String
                Dim strTempAttribute As String
                Dim strTempDimension As String
                Dim xDimension As BExDimension
                strTempIndex = strCharacteristic.IndexOf(":")
                strTempAttribute = strCharacteristic.Substring(CType(strTempIndex, Double) + 1)
                strTempDimension = strCharacteristic.Substring(0, CType(strTempIndex, Integer))
                xDimension = DataProvider.Request.Dimensions(strTempDimension)
                xDimension.Sort(BExDimension.BExSortType.SortText, BExDimension.BExSortDirection.Descending, strTempAttribute)
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortValueAscending Then          ' cCmdSortValueAscending
            If Navigation Then
                Dim strTempIndex As Integer
                Dim strTempKF As String
                ' For value sorts the text after the colon in the remainder is the key figure, so
                ' "X:KF" gives "KF"; with no colon IndexOf gives -1 and the whole remainder is
                ' used.
                strTempIndex = strCharacteristic.IndexOf(":")
                strTempKF = strCharacteristic.Substring(strTempIndex + 1)
                Dim xQueryCell As BExCell
                ' The query cell is looked up by key figure with a fixed second argument and
                ' sorted by value; the descending branch below differs only in direction.
                xQueryCell = DataProvider.Request.Cells.QueryCell(strTempKF, "0000000000000000000000000")
                xQueryCell.Sort(BExDimension.BExSortDirection.Ascending)
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        ElseIf strDimension1 = cCmdSortValueDescending Then          ' cCmdSortValueDescending
            If Navigation Then
                Dim strTempIndex As Integer
                Dim strTempKF As String
                strTempIndex = strCharacteristic.IndexOf(":")
                strTempKF = strCharacteristic.Substring(strTempIndex + 1)
                Dim xQueryCell As BExCell
                xQueryCell = DataProvider.Request.Cells.QueryCell(strTempKF, "0000000000000000000000000")
                xQueryCell.Sort(BExDimension.BExSortDirection.Descending)
                Application.FrontendUpdate(False, False)
                Application.Render()
            End If
        End If
    End Sub

    '===========================================================================
    Private Sub OnSelectionChange(ByVal iSheetName As String, ByVal iRangeAddress As String) Handles oBExApplication.SelectionChanged

        If Not IsSubSet(oClipArea.DataRange, Range(iSheetName, iRangeAddress)) Then
            Exit Sub                'usually we end here !!!!!!
        End If
        If Not Range(iSheetName, iRangeAddress) Is Nothing Then
            'Balloon
            Try
                Dim xCell As Object
                For Each xCell In Range(iSheetName, iRangeAddress).Cells
                    ' Col and Row are offsets from the top-left cell of the item's RangeAddress,
                    ' so the anchor cell maps to (0, 0); with the anchor at C5, cell E7 gives Col
                    ' 2, Row 2.
                    Dim Col As Integer = CType(xCell.Column - Range(CType(Worksheet.Name, String), Me.RangeAddress).Column, Integer)
                    Dim Row As Integer = CType(xCell.Row - Range(CType(Worksheet.Name, String), Me.RangeAddress).Row, Integer)
                    ' The result grid is fetched again for each selected cell.
                    Dim xGrid As BExGrid = DataProvider.Result.Grid()
                    If (xGrid.Inputable(Col, Row)) Then

                        ' The balloon text is set once, at the first inputable cell, and the loop
                        ' then stops, so the remaining cells are not checked.
                        BExConnect.SetBalloonText(BExAddInTexts.ToEnterAbssoulteValue, BExAddInTexts.ToChangeExistingValue, BExAddInTexts.YouCanChangeAllSelectedValues, BExAddInTexts.ManualPlanning)
                        Exit For
                    End If
                Next
            Catch ex As NullReferenceException
                ' A null anywhere in the provider, result or grid chain ends up here; it is traced
                ' and the handler returns without setting a balloon.
                System.Diagnostics.Trace.WriteLine("BExItemGrid.OnSelectionChange01: " + ex.Message)
                Exit Sub

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Value help is offered only when a data provider exists and its request state supports new
    ''' lines; otherwise F4 does nothing.
    ''' </summary>
    Protected Overrides Sub OnF4ValueHelp(ByVal iRange As Object)
        Dim strHelp() As String
        Dim i As Integer

        If Not DataProvider Is Nothing Then
            If DataProvider.Request.State.SupportsNewLines Then

                Dim intSelectedColumn As Integer
                ' The column offset from the grid's left edge indexes ColumnDimensionIndices; a
                ' negative offset, or one at or past the array length (for example offset 5 with
                ' five entries), leaves without action.
                intSelectedColumn = CType(iRange.Column - Me.Range.Column, Integer)
                If intSelectedColumn < 0 OrElse DataProvider.Result.Grid.ColumnDimensionIndices.Length <= intSelectedColumn Then Exit Sub

                If DataProvider.Result.Grid.ColumnDimensionIndices(intSelectedColumn).Dimension Is Nothing Then Exit Sub
                ' Key and text are requested together only when the column is presented as text
                ' with key.
                Dim KeyAndText As Boolean = DataProvider.Result.Grid.ColumnDimensionIndices(intSelectedColumn).Presentation = BExGrid.BExPresentation.ShowTextKey

                Dim strTemp As String
                'if the valuehelp is selected for only one cell the class name SI0 must be given.
                If iRange.Rows.count = 1 Then
                    ' For a single row the help is called with False, and each returned value is
                    ' written down the column starting at the selected cell, prefixed with an
                    ' apostrophe so Excel stores it as text.
                    strHelp = BExHelpWindows.ValueHelp(DataProvider.Result.Grid.ColumnDimensionIndices(intSelectedColumn).Dimension, False, KeyAndText)
                    If strHelp Is Nothing Then Exit Sub

                    For Each strTemp In strHelp
                        Try
                            ' i starts at 0, so the first value lands in row 1 of iRange; three
                            ' values fill the selected cell and the two cells below it.
                            i = i + 1
                            ' A failed write to one cell is swallowed, so the remaining values are
                            ' still written.
                            iRange(i, 1) = "'" & strTemp
                        Catch ex As NullReferenceException
                        Catch ex As COMException
                        End Try
                    Next
                Else
                    ' For a multi-row selection the help is called with True, and only the first
                    ' returned value is written, into every cell of the range at once.
                    strHelp = BExHelpWindows.ValueHelp(DataProvider.Result.Grid.ColumnDimensionIndices(intSelectedColumn).Dimension, True, KeyAndText)
                    If strHelp Is Nothing Then Exit Sub
                    strTemp = strHelp(0)
                    iRange.value = "'" & strTemp
                End If                      'single or multiple range
            End If                          'supports newlines
        End If                              'dataprovider not nothing
    End Sub                                 'OnF4ValueHelp

    ''' <summary>
    ''' Reacting to sheet protection only writes a trace line.
    ''' </summary>
    Private Sub ProtectSheet() Handles oBExApplication.ProtectSheet
        System.Diagnostics.Trace.WriteLine("BExItemGrid.ProtectSheet: Protect Sheet")
    End Sub

    ''' <summary>
    ''' Writes the no-data-provider text into the first cell of the item's range and returns True
    ''' when no provider is assigned; returns False and leaves the sheet alone otherwise.
    ''' </summary>
    Private Function RenderNoDataProvider() As Boolean
        If DataProvider Is Nothing Then
            Range(Worksheet.Name, oRangeAddress).Cells(1, 1).Value = BExAddInTexts.NoDataProviderAssigned()
            Return True
        Else
            Return False
        End If
    End Function

    '==========================================================================
    Protected Overrides Sub RenderClearOldRange()
        ' Formula items are not cleared at all.
        If Formula Then Exit Sub
        Try
            ' With no old address recorded, the display range's address is used as the old range;
            ' if Excel rejects the call, the address stays Nothing.
            If pOldRangeAddress Is Nothing Then
                Try
                    pOldRangeAddress = oClipArea.DisplayRange.Address()
                Catch ex As COMException
                    System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange: " + ex.Message)
                    pOldRangeAddress = Nothing
                End Try
            End If
            If Not RangeAddress Is Nothing Then
                Try
                    ' Format chooses between Clear, which removes values and formatting, and
                    ' ClearContents, which removes values only; a COMException falls back to
                    ' writing an empty string.
                    If Format Then
                        Range(Worksheet.Name, RangeAddress).Clear()
                    Else
                        Range(Worksheet.Name, RangeAddress).ClearContents()
                    End If
                Catch ex As COMException
                    Range(Worksheet.Name, RangeAddress).Value = ""
                End Try
            End If
            ' OldRange is cleared the same way, with a blank value as the last resort.
            Try
                If Format Then
                    OldRange.Clear()
                Else
                    OldRange.ClearContents()
                End If
            Catch exx As COMException
                'type cast does not work
                Try
                    OldRange.Value = ""
                Catch ye As COMException
                    System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange:89 " + ye.Message)
                End Try
            End Try
        Catch ex As NullReferenceException
            ' A NullReferenceException in the three steps above skips whatever of them is left,
            ' but the data range is still cleared below.
            System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange01 " + ex.Message)
        End Try
        If Not (Range(Worksheet.Name, oRangeAddress)) Is Nothing Then
            Try
                If Format Then
                    oClipArea.DataRange.Clear()
                Else
                    oClipArea.DataRange.ClearContents()
                End If
            Catch ex As NullReferenceException
                System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange: " + ex.Message)
            Catch ex As COMException
                Try
                    'some refresh bugs in Excel
                    oClipArea.DataRange.Value = ""
                Catch exx As COMException
                End Try
            End Try
        End If

        Try
            ' The data range address is stored after clearing, so it becomes the old range on the
            ' next call.
            pOldRangeAddress = oClipArea.DataRange.Address()
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange: " + ex.Message)
        End Try

        Try
            Dim rangeAddressName As String
            If ExcelName <> "" Then
                rangeAddressName = Application.GetExcelValueForName(ExcelName)
                If rangeAddressName <> "" Then
                    ' The name's value carries a sheet prefix, so only the part after the last "!"
                    ' is kept, for example "Sheet1!$A$1:$D$9" becomes "$A$1:$D$9", and it is
                    ' cleared on the item's own worksheet.
                    rangeAddressName = rangeAddressName.Substring(rangeAddressName.LastIndexOf("!") + 1)
                    If Format Then
                        Range(Worksheet.Name, rangeAddressName).Clear()
                    Else
                        Range(Worksheet.Name, rangeAddressName).ClearContents()
                    End If
                End If
            End If
        Catch ex As COMException
            System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " + ex.Message)
        End Try

        ' Icon shapes are removed only after all the ranges are cleared.
        RenderRemovOldShapes()

        ' Cells kept for new lines are cleared only when the request supports new lines;
        ' pRangeOfNewLines is reset to empty so the next call skips them, and after a failure it
        ' keeps its value.
        If (Not DataProvider Is Nothing) AndAlso DataProvider.Request.State.SupportsNewLines AndAlso pRangeOfNewLines <> "" Then
            Try
                Dim rangeNewLines As Object

                rangeNewLines = Range(WorksheetName, pRangeOfNewLines)
                rangeNewLines.ClearContents()
                pRangeOfNewLines = ""
            Catch ex As COMException
                System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange7: " + ex.Message)
            Catch ex As NullReferenceException
                System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange8: " + ex.Message)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Each shape is hidden, unhooked from OnIconClick and freed, and the list is then emptied so
    ''' the next render starts without icons; a COMException while hiding does not stop the
    ''' unhooking or freeing.
    ''' </summary>
    Private Sub RenderRemovOldShapes()
        Dim xShape As BExShape
        For Each xShape In Me.oShapeList
            If Not xShape Is Nothing Then
                Try

                    xShape.Visible = MsoTriState.msoFalse

                Catch ex As COMException
                End Try
                ' Removing the handler before Free means this grid no longer receives Clicked from
                ' that shape.
                RemoveHandler xShape.Clicked, AddressOf OnIconClick
                xShape.Free()
            End If
        Next
        Me.oShapeList.Clear()

        ' Once the shapes are gone, the clip area is rendered without a scroll bar.
        Me.oClipArea.RenderNoScrollBar()

    End Sub

End Class 'BExItemGrid
