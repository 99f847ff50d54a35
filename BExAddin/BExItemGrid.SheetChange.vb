Imports BExAPI = dramevel.bi.et.analyzer.api
Imports BExControls
Imports BExCommon.Utilities
Partial Public Class BExItemGrid
    Inherits BExExcelItem

    Private Sub Sheet_Change(ByVal iSheetName As String, ByVal iRangeAddress As String) Handles oBExApplication.SheetChanged

        'Changes from Excel workbook need to be applied only when the sheet has changed and the EBP is not in designmode

        'Normally it is not possible that a user changes a value in an input pane as the cell contains a formula.
        'Possible scenarios
        '-an input pane is defined as go online mode and the initial data has been loaded (the pane is online)
        '-a user tries to change a value; the sheet change event is fired for the sheet and the range of the grid. Because the sheet is in the same range of a grid which defined as go online
        Dim ltmpDouble As Double
        'check if selection event is thrown due to collapse node click event on grid
        If BExThreads.IsBusy(False) Then
            Exit Sub
        End If

        If Formula Then
            Exit Sub
        End If

        If oCurrentlySwitchingToOlapMode Then
            Exit Sub
        End If

        If DataProvider Is Nothing OrElse DataProvider.Request Is Nothing OrElse DataProvider.Request.State Is Nothing OrElse DataProvider.Result Is Nothing Then
            Exit Sub
        End If

        ' An online pane accepts edits only in input mode. Otherwise nothing is logged.
        If DataProvider.Request.State.IsOnline AndAlso DataProvider.Request.State.Input <> BExAPI.BExState.BExInputMode.BEX_PLG_IPUT_ON Then
            Exit Sub
        End If

        Try
            Dim lValue As Object
            Dim lRow As Integer
            Dim lColumn As Integer
            Dim lValueType As Char
            Dim lGrid As BExAPI.BExGrid

            If iSheetName = Worksheet.Name AndAlso Range(iSheetName, iRangeAddress) IsNot Nothing Then
                ' Edits are handled only when the whole changed range lies inside the data range.
                ' A paste that partly overlaps it is ignored entirely.
                If BExExcelItem.IsSubSet(oClipArea.DataRange, Range(iSheetName, iRangeAddress)) Then
                    Dim lcreated As Boolean = True
                    Dim lCell As Object
                    Dim lInputRow As Integer
                    Dim lInputColumn As Integer


                    For Each lCell In Range(iSheetName, iRangeAddress).Cells
                        ' Offsets are relative to the item's top-left cell. Example: range
                        ' starting at row 10, edited cell at row 12, gives input row 2.
                        lInputColumn = CType(( _
                                            lCell.Column - Range(Worksheet.Name, RangeAddress).Column), Integer)
                        lInputRow = CType(( _
                                            lCell.Row - Range(Worksheet.Name, RangeAddress).Row), Integer)

                        lGrid = DataProvider.Result.Grid

                        lColumn = lGrid.CellColumn(lInputColumn, lInputRow)
                        lRow = lGrid.CellRow(lInputColumn, lInputRow)
                        lValueType = lGrid.ValueType(lInputColumn, lInputRow)

                        lValue = DataProvider.ChangeLog.CurrentValue(lInputColumn, lInputRow)


                        ' Only cells that map to a data column and row (both above zero) take
                        ' input. Other cells in the range are skipped and keep whatever the user
                        ' typed.
                        If lColumn > 0 And lRow > 0 Then
                            Dim oldEnableEvents As Boolean

                            Try
                                ltmpDouble = Convert.ToDouble(lCell.Value)
                                lcreated = True

                            Catch e As InvalidCastException
                                Try
                                    ltmpDouble = ConvertLocalCalc(lCell.Value, CType( _
                                            lValue, String))

                                    lcreated = True
                                Catch ec As ConvertToLocalFailed
                                    'the change is invalid, looks like text
                                    lcreated = False
                                End Try

                            Catch e As System.FormatException
                                Try
                                    ltmpDouble = ConvertLocalCalc(lCell.Value, CType( _
                                            lValue, String))
                                    lcreated = True

                                Catch ec As ConvertToLocalFailed
                                    'the change is invalid, looks like text
                                    lcreated = False
                                End Try


                            End Try
                            'Changes of a go online pane are applied on server
                            If lcreated = True Then

                                ' This call's result alone decides what is written back below: the
                                ' converted number if accepted, otherwise the change log's current
                                ' value, which restores the cell.
                                lcreated = DataProvider.ChangeLog.AddChange(ltmpDouble, lValue, lColumn, lRow, lValueType)

                            End If

                            ' Events are off while writing back, so SetValue does not fire
                            ' Sheet_Change again for the same cell. The previous setting is
                            ' restored, not forced to True, so a caller that had events off keeps
                            ' them off.
                            oldEnableEvents = BExConnect.EnableEvents

                            If BExConnect.EnableEvents = True Then
                                BExConnect.EnableEvents = False
                            End If

                            If lcreated = True Then
                                SetValue(lInputColumn, lInputRow, ltmpDouble)
                            Else
                                SetValue(lInputColumn, lInputRow, lValue)
                            End If

                            BExConnect.EnableEvents = oldEnableEvents

                        End If

                    Next lCell
                End If
            End If

        Catch ex As System.Exception
            BExXMessage.RaiseXMessage(ex)
        End Try


    End Sub

    Private Sub SwitchToDesignMode() Handles oBExApplication.SwitchToDesignMode

        MyBase.SwitchToDesignMode()

        ' A failure here is reported, but the base class switch to design mode has already
        ' happened and is not undone. A clipped grid without a result has no display range.
        Try
            pOldRangeAddress = oClipArea.DisplayRange.Address
        Catch ex As NullReferenceException
            Trace.WriteLine("BExItemGrid.SwitchToDesignMode: " & ex.Message)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    Private Sub UpdateCharts()
        Try
            Dim lChartDescription As BExChart.ChartDescription
            Dim lChart As Object
            Dim lPlotBy As Integer
            For Each lChartDescription In pCharts
                lPlotBy = 0
                lChart = BExChart.Chart(lChartDescription, Me)
                If Not lChart Is Nothing Then
                    If Not lChart Is Nothing Then
                        lPlotBy = lChart.PlotBy
                    Else
                        lPlotBy = XlRowCol.xlColumns
                    End If
                    ' Any PlotBy other than rows or columns falls back to columns before the
                    ' source is reset.
                    If Not lPlotBy = XlRowCol.xlColumns And Not lPlotBy = XlRowCol.xlRows Then
                        lPlotBy = XlRowCol.xlColumns
                    End If
                    ' A COM failure is only traced, so the remaining charts are still updated.
                    Try
                        lChart.SetSourceData(oClipArea.DataRange, lPlotBy)
                    Catch lCOMException As System.Runtime.InteropServices.COMException
                        Trace.WriteLine("BExItemGrid.UpdateCharts( " & Me.Name & "): " & lCOMException.Message)
                        Trace.Flush()
                    End Try
                End If
            Next lChartDescription
        Catch ex As System.Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub


    Private Sub CallExitSAPBEXonrefresh()

        Dim lExitString As String = ""
        lExitString = Trim(Application.Properties.ExitMacroOnRefresh)
        Try

            ' An empty or blank property means no exit macro is configured.
            If lExitString <> "" Then
                Trace.WriteLine("7.0 Workbook : SAPBEXonRefresh exit called")
                ' The macro name is prefixed with the quoted workbook name so that workbook names
                ' with spaces resolve. The macro receives the data provider name and this item's
                ' range.
                Worksheet.Application.Run("'" & Worksheet.Parent.Name & "'!" & lExitString, DataProvider.Name, Me.Range)

            End If
        Catch ex As System.Runtime.InteropServices.COMException
            Trace.WriteLine("Errors while executing the 7.0 exit : SAPBEXonRefresh")
            Trace.WriteLine(ex.ErrorCode)
            Trace.WriteLine(ex.Message)
            Trace.WriteLine(ex.StackTrace)
            If ex.ErrorCode = -2146827284 Then
                Application.Messages.AddFrontEndMessage("", "Problems while calling the exit on refresh : Specified Macro '" & lExitString & "' is not found in the workbook", BExAPI.BExMessage.MessageType.Error, "BexItemGrid : CallExitSAPBEXonrefresh", "119", "RSR_EXCEL_RUNTIME", True, lExitString, "", "", "")
            ElseIf ex.ErrorCode = -2147352571 Then
                Application.Messages.AddFrontEndMessage("", "Problems while calling the exit on refresh : Specified Macro '" & lExitString & "' does not have the correct signature", BExAPI.BExMessage.MessageType.Error, "BexItemGrid : CallExitSAPBEXonrefresh", "120", "RSR_EXCEL_RUNTIME", True, lExitString, "", "", "")
            Else
                Application.Messages.AddFrontEndMessage("", "Problems while calling the exit on refresh", BExAPI.BExMessage.MessageType.Error, "BexItemGrid : CallExitSAPBEXonrefresh", "121", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
            End If

        End Try


    End Sub

End Class
