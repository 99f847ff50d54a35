' Writes a grid item's data-provider result onto its worksheet range and formats it there.
' RenderData runs only outside design mode and when the data changed or rendering is forced. It
' first clears the old range, then renders values, formats, indentation and input cells, and
' hierarchy shapes. After that it updates charts, renders the clip area, adjusts the item range
' and points the workbook name at the new range. RenderFormats unmerges styles with alerts
' suppressed and collects the formats lying inside the clip rectangle. It then passes them in one
' batch to BExConnect.FormatRanges. Elapsed ticks are added to BExPerformanceCounter.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.communication
Imports dramevel.bi.et.analyzer.controls
Imports dramevel.bi.et.analyzer.formularparser

Partial Public Class BExItemGrid
    Inherits BExExcelItem

#Region "RenderData"

    ''' <summary>
    ''' iForceRendering makes the body run even when DataChanged is False.
    ''' </summary>
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        pNewLinesReported = False ' this needs to be reset to check again for new lines
        Dim aWorksheet As Object = Me.Worksheet
        Dim lStart As Long = Date.Now.Ticks
        If Not BExMenu.DesignMode Then
            Try
                If Me.DataChanged Or iForceRendering Then
                    If Me.DataProvider IsNot Nothing AndAlso _
                            Me.DataProvider.Request.State.Invalid Then
                        pNewLinesReported = False 'reset to allow error message in new location
                        ' An invalid request stops rendering here. Only when the request supports
                        ' new lines and vertical clipping is Full is the stored new-line range
                        ' restyled as input data. COM or null errors during that restyling are
                        ' only traced.
                        If Me.DataProvider.Request.State.SupportsNewLines AndAlso Me.oClipArea.ClipModeY = BExClipArea.ClipMode.Full Then
                            Try
                                If pRangeOfNewLines <> "" Then
                                    Dim rng As Object = Me.Range(Me.WorksheetName, pRangeOfNewLines)
                                    rng.Style = "SAPBEXinputData"
                                End If
                            Catch ex As System.Runtime.InteropServices.COMException
                                System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderData: 10 " & ex.Message)
                            Catch ex2 As System.NullReferenceException
                                System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderData: 10 " & ex2.Message)
                            End Try
                        End If
                        ' This early exit skips CallExitSAPBEXonrefresh and the performance
                        ' counter update.
                        Exit Sub
                    End If
                    Me.RenderClearOldRange()
                    ' If clearing left the item without a range, the item is removed from the
                    ' application's items instead of being rendered.
                    If Me.Range Is Nothing Then
                        Me.Application.Items.Delete(Me.Name)
                        BExPerformanceCounter.IncreaseRenderGrid(Date.Now.Ticks - lStart)
                        System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderData: 02")
                        Exit Sub
                    End If

                    ' RenderFormats and RenderIndentAndInput run twice when RenderValues returns
                    ' True, because the second pair below is unconditional.
                    If Not RenderNoDataProvider() AndAlso Me.DataProvider.Result IsNot Nothing Then
                        If RenderValues() Then
                            RenderFormats()
                            RenderIndentAndInput(aWorksheet)
                        End If

                        ' always render formats in the data area and not only if RenderValues returns True
                        RenderFormats()
                        RenderIndentAndInput(aWorksheet)
                        RenderHierarchyShapes()

                        If pAdjustPrintArea Then
                            AdjustPrintArea(aWorksheet)
                        End If
                    End If

                    UpdateCharts()

                    ' The deletion flag is checked after charts are updated but before the clip
                    ' area is rendered, so a deleted item still refreshes its charts.
                    If pIsToBeDeleted Then
                        Me.Application.Items.Delete(Me.Name)
                        Exit Sub
                    End If

                    oClipArea.Render()
                    Me.AdjustItemRange()
                    ' The address is taken after AdjustItemRange, so autofit uses the final range.
                    Me.oAutofitRangeAddress = Me.RangeAddress

                    ' set Excel name
                    If Me.ExcelName <> "" Then
                        ' The name points at "='Sheet1'!$A$1:$D$10" style text built from the sheet
                        ' name and the range address.
                        Me.Application.SetNameAddress(Me.ExcelName, ("='" & Me.Worksheet.Name.Replace("'", "''") & "'!" & Me.RangeAddress))
                    End If
                End If
                ' This runs even when nothing was rendered. A provider without a result puts the
                ' prompt text into the first cell of the item's range.
                If (Not Me.DataProvider Is Nothing) AndAlso (Me.DataProvider.Result Is Nothing) Then
                    Range(Worksheet.Name, Me.oRangeAddress).Cells(1, 1).Value = BExAddInTexts.ThereAreVariablesPleaseChangeVariableValues
                End If
            Catch ex As System.Runtime.InteropServices.COMException
                ' can sometimes happen that after a refresh a range is not accessible anymore ?!?
                System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderData01: " & ex.Message)
            Catch ex2 As System.Exception
                ' Only COM exceptions are swallowed with a trace; every other exception is raised
                ' as a message.
                BExXMessage.RaiseXMessage(ex2)
            End Try
        End If
        CallExitSAPBEXonrefresh()
        BExPerformanceCounter.IncreaseRenderGrid(Date.Now.Ticks - lStart)
        ' A tick is 100 ns, so the division yields tenths of a second. For example, 25,000,000
        ' ticks prints 25, which is 2.5 s.
        System.Diagnostics.Trace.WriteLine("RenderData: " & ((Date.Now.Ticks - lStart) / 1000000).ToString & "Count: ")
    End Sub

    Private Sub RenderFormats()
        Dim lStart As Long = Date.Now.Ticks
        ' The DisplayAlerts setting is restored in Finally, so unmerge prompts stay hidden and the
        ' user's setting survives a failure in MergeStyles.
        Dim lAlert As Boolean = Me.Worksheet.Application.DisplayAlerts
        Me.Worksheet.Application.DisplayAlerts = False
        Try
            ' unmerge cells here in this function to have the formats working properly
            Me.MergeStyles(False)
        Finally
            Me.Worksheet.Application.DisplayAlerts = lAlert
        End Try
        Dim lStartCell As Object = Me.Range(Me.Worksheet.Name, oRangeAddress)

        If Me.Format Then
            Dim lAnchorCell As New System.Drawing.Point
            ' The anchor is zero-based: a start cell at C5 (column 3, row 5) gives X=2, Y=4.
            lAnchorCell.X = lStartCell.Column - 1
            lAnchorCell.Y = lStartCell.Row - 1

            ' format the complete Result of the DataProvider for this item
            Dim lStartFormatTime As Double = Date.Now.Ticks
            lStartFormatTime = Date.Now.Ticks
            Dim lFormatRanges As ArrayList = New ArrayList()

            ' Only formats inside the clip rectangle X1,Y1 to X2,Y2 are collected, and each one is
            ' counted.
            For Each lFormat As BExFormat In Me.DataProvider.Result.Formats.SubSet( _
                    Me.oClipArea.X1, Me.oClipArea.Y1, _
                    Me.oClipArea.X2, Me.oClipArea.Y2)
                lFormatRanges.Add(lFormat)
                BExPerformanceCounter.IncreaseFormatRangesRow()
            Next

            ' A worksheet's Parent is its workbook, so lSheetName actually holds the workbook name
            ' and lName holds the sheet name.
            Dim lSheetName As String = Me.Worksheet.Parent.Name
            Dim lName As String = Me.Worksheet.Name

            BExConnect.FormatRanges(lSheetName, lName, Me.oRangeAddress, lFormatRanges.ToArray(GetType(BExFormat)))

            ' For formula items, the number format of the whole item range is cleared after the
            ' batch formatting.
            If Me.Formula Then
                Me.Range().NumberFormat = Nothing
            End If

            BExPerformanceCounter.IncreaseFormatRanges(CLng(Date.Now.Ticks - lStartFormatTime))
            System.Diagnostics.Trace.WriteLine("RenderFormats: " & CType(((Date.Now.Ticks - lStart) / 1000000), Double).ToString)
        End If
    End Sub


#End Region

End Class
