' Handles rows a user types directly below a grid's rendered data area so they can be passed on as
' new data lines. When the data provider's change log raises its DoNewLinesExist event, the
' handler checks the first cell under the grid, reports whether anything was typed, clears formats
' on that row when it is empty, and sets pNewLinesReported. OnNewLines does nothing until that
' flag is set. It then walks the typed rows, turns each value column into key, text and NEW_VALUE
' parameters, and stores the address of the scanned block. Both paths need new-line support in the
' request state and full clipping on both axes.
#Region "Imports"
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.config
Imports dramevel.bi.et.analyzer.api.data
Imports dramevel.bi.et.analyzer.api.exception
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.analyzer.api.util
Imports dramevel.bi.et.analyzer.api.icons
Imports dramevel.bi.et.analyzer.api.dialog
Imports dramevel.bi.et.analyzer.api.filter
Imports System.Collections.specialized
Imports dramevel.bi.et.analyzer.util
Imports dramevel.bi.et.analyzer.common
Imports System.Threading
Imports System.Windows.Forms
Imports dramevel.ip.bi.officeapps.interfaces
Imports dramevel.ip.bi.formulaparser
#End Region

Partial Public Class BExItemGrid
    Inherits BExExcelItem


    ''' <summary>
    ''' Values are Excel's numeric constants for border edges, line weights and styles, needed as
    ''' plain numbers because the worksheet ranges here are late-bound Object values.
    ''' </summary>
    Private Enum BorderType
        [Double] = -4119
        EdgeLeft = 7
        EdgeTop = 8
        EdgeBottom = 9
        EdgeRight = 10
        Thin = 2
        Thick = 4
        Automatic = -4105
    End Enum


#Region "Thread Classes"
    ''' <summary>
    ''' Runs on a BExThreads executer: applies a filter selection to one dimension, then refreshes
    ''' and renders the application.
    ''' </summary>
    Friend Class FilterCollapseAndRenderExcecuter
        Inherits BExThreads.BExExecuter

        Dim pDimension As BExDimension
        Dim pList As IEnumerable


        Public Sub New(ByVal iDimension As BExDimension, ByVal iLIst As IEnumerable)
            MyBase.New()
            pDimension = iDimension
            pList = iLIst
        End Sub

        ''' <summary>
        ''' Order matters: the filter values are set first, so the frontend update and the render
        ''' that follow already reflect the new selection.
        ''' </summary>
        Public Overrides Sub Execute()
            pDimension.Filters.SetFilterValues(pList, True)
            Me.pDimension.Request.DataProvider.Application.FrontendUpdate(False, False)
            Me.pDimension.Request.DataProvider.Application.Render()
        End Sub
    End Class

#End Region


#Region "Properties"
    '*******************************************************************************'
    '*******************************************************************************'
#End Region

#Region "Events"

    ''' <summary>
    ''' Reads the rows typed under the grid into iParameter. cOk is only ever set to True, so it
    ''' keeps the caller's value when no value column is processed.
    ''' </summary>
    Protected Overrides Sub OnNewLines(ByRef cOk As Boolean, ByVal iParameter As BExParameter)

#Region "NewLines for Grid"
        Dim lErrorColumn As Integer = 0
        Dim lRangeOfNewLine As Object
        Dim lIterationControl As Integer = 1
        Dim lisnewline As Boolean = True
        Dim lColumnContext As BExGrid.BExColumnContext
        Dim lBreakAtMemberText As String = ""
        Dim lColumnMemberText As String

        Dim lListSeparator As String = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator

        ' Every path below touches the worksheet, so nothing runs unless the request supports new
        ' lines.
        If DataProvider.Request.State.SupportsNewLines = False Then Return

        If Me.oClipArea.ClipModeY <> BExClipArea.ClipMode.Full Then
            'true -> do nothing use old solution
            Exit Sub
        End If

        If Me.oClipArea.ClipModeX <> BExClipArea.ClipMode.Full Then
            'true -> do nothing use old solution
            Exit Sub
        End If

        'Check is Newlineblock already reported
        If Me.pNewLinesReported = False Then
            'false -> do nothing use old solution
            Exit Sub
        End If


        '2. Einfügen des graphisch sofort für gewisse sicht einfügen des Satzes

        Dim lRangeOfNewLines As Object = Me.oClipArea.DataRange
        With Me

            ' Builds an address string from column 1 to the last column of the row just below
            ' DataRange. It then resolves that address on this worksheet and clears the row's
            ' formats.
            lRangeOfNewLine = .Range(WorksheetName, lRangeOfNewLines(lRangeOfNewLines.Rows.Count + 1, 1).address & ":" & lRangeOfNewLines(lRangeOfNewLines.Rows.Count + 1, lRangeOfNewLines.Columns.Count).address)
            lRangeOfNewLine.clearFormats()

        End With

        ' From here on, row offsets are measured from the bottom of Me.Range rather than
        ' DataRange.
        lRangeOfNewLines = Me.Range

        'iteration for every 1 dimension betwwen zero and count of column dimension
        '------------------------------------
        While lisnewline

            lColumnMemberText = ""

            ' Scanning stops at the first row whose first cell is Nothing or only whitespace. Rows
            ' after such a gap are never read.
            If lRangeOfNewLines.Cells(lRangeOfNewLines.Rows.count + lIterationControl, 1).value Is Nothing = False Then
                If lRangeOfNewLines.Cells(lRangeOfNewLines.Rows.count + lIterationControl, 1).value.ToString.Trim = "" Then
                    lisnewline = False
                End If
            Else
                lisnewline = False
            End If


            If lisnewline Then


                ' lErrorColumn advances for every column of every scanned row, whatever the column
                ' type, so it numbers cells across rows. With 3 columns and 2 rows, the first row
                ' gets 1 to 3 and the second gets 4 to 6.
                For j As Integer = 1 To lRangeOfNewLines.columns.count

                    lErrorColumn = lErrorColumn + 1

                    ' Grid columns are zero-based while worksheet cells are one-based, hence j -
                    ' 1.
                    lColumnContext = DataProvider.Result.Grid.Column(j - 1)

                    Select Case lColumnContext.Type

                        Case BExGrid.BExColumnType.Value

#Region "Value"
                            lBreakAtMemberText = ""

                            'Kopfdaten
                            'ALLE Kopfdaten zusammen werden als ein NEW_LINES parameter weitergegeben
                            For Each lAxisIndexDimension As BExGrid.BExAxisIndexDimension In DataProvider.Result.Grid.RowDimensionIndices

                                ' Row-dimension keys come from the grid's own row at Index + 1 in
                                ' this column, not from the typed row. Every new row therefore
                                ' shares them for the same column.
                                Dim lCellRange As Object = lRangeOfNewLines.cells(lAxisIndexDimension.Index + 1, j)
                                Dim lCellString As String = ""

                                If lCellRange.value Is Nothing = False Then
                                    lCellString = lCellRange.value.ToString
                                End If

                                ' A non-blank cell under TextAndKey presentation is sent as text
                                ' (#T_). Otherwise it is sent as a key (#K_), and a blank cell
                                ' falls back to the dimension's Member.
                                If lAxisIndexDimension.Presentation = BExGrid.BExPresentation.TextAndKey And lCellString.Trim <> "" Then
                                    iParameter.Add("#T_" + lAxisIndexDimension.Dimension.InfoObject, lErrorColumn, lCellString)
                                Else
                                    If lCellString.Trim = "" Then
                                        lCellString = lAxisIndexDimension.Member
                                    End If
                                    iParameter.Add("#K_" + lAxisIndexDimension.Dimension.InfoObject, lErrorColumn, lCellString)
                                End If

                                If lBreakAtMemberText = "" Then
                                    If lCellRange Is Nothing AndAlso lCellRange.value Is Nothing = False Then
                                        lBreakAtMemberText = lAxisIndexDimension.Dimension.Text + "=" + ChrW(34) + lCellRange.value.ToString + ChrW(34) + ChrW(34)
                                    End If
                                Else
                                    If lCellRange Is Nothing AndAlso lCellRange.value Is Nothing = False Then
                                        lBreakAtMemberText = lBreakAtMemberText + lListSeparator + lAxisIndexDimension.Dimension.Text + "=" + ChrW(34) + lCellRange.value.ToString + ChrW(34) + ChrW(34)
                                    End If
                                End If

                            Next

                            For Each lAxisIndexDimension As BExGrid.BExAxisIndexDimension In DataProvider.Result.Grid.ColumnDimensionIndices

                                ' Column-dimension keys come from the typed row itself, at column
                                ' Index + 1.
                                Dim lCellRange As Object = lRangeOfNewLines.cells(lRangeOfNewLines.Rows.Count + lIterationControl, lAxisIndexDimension.Index + 1)
                                Dim lCellString As String = ""

                                If lCellRange.value Is Nothing = False Then
                                    lCellString = lCellRange.value.ToString
                                End If

                                If lAxisIndexDimension.Presentation = BExGrid.BExPresentation.TextAndKey And lCellString.Trim <> "" Then
                                    iParameter.Add("#T_" + lAxisIndexDimension.Dimension.InfoObject, lErrorColumn, lCellString)
                                Else
                                    If lCellString.Trim = "" Then
                                        lCellString = lAxisIndexDimension.Member
                                    End If
                                    iParameter.Add("#K_" + lAxisIndexDimension.Dimension.InfoObject, lErrorColumn, lCellString)
                                End If

                                ' Accumulates entries joined by the culture's list separator. A
                                ' dimension text Region with cell North yields Region="North""
                                ' because two quote characters are appended.
                                If lBreakAtMemberText = "" Then
                                    If lCellRange.value Is Nothing = False Then
                                        lBreakAtMemberText = lAxisIndexDimension.Dimension.Text + "=" + ChrW(34) + lCellRange.value.ToString + ChrW(34) + ChrW(34)
                                    End If
                                Else
                                    If lCellRange.value Is Nothing = False Then
                                        lBreakAtMemberText = lBreakAtMemberText + lListSeparator + lAxisIndexDimension.Dimension.Text + "=" + ChrW(34) + lCellRange.value.ToString + ChrW(34) + ChrW(34)
                                    End If
                                End If

                            Next

                            'NEW Value
                            Dim lNewValueCellString As String = ""

                            ' With Option Strict off, the cell value is implicitly converted to
                            ' String here.
                            If lRangeOfNewLines.Cells(lRangeOfNewLines.Rows.Count + lIterationControl, j).value Is Nothing = False Then
                                lNewValueCellString = lRangeOfNewLines.Cells(lRangeOfNewLines.Rows.Count + lIterationControl, j).value
                            End If

                            ' A blank value cell adds no NEW_VALUE, but the key parameters for
                            ' this column have already been added.
                            If lNewValueCellString <> "" Then
                                iParameter.Add("NEW_VALUE", lErrorColumn, lNewValueCellString)
                            End If

                            cOk = True

#End Region

                        Case BExGrid.BExColumnType.TupleElement
                            ' Appends one entry per tuple-element column. A column for Region
                            ' holding North adds ;C:Region=North.
                            lColumnMemberText = lColumnMemberText + ";C:" + lColumnContext.Dimension.Text + "=" & lRangeOfNewLines.Cells(lRangeOfNewLines.Rows.Count + lIterationControl, j).value

                        Case Else


                    End Select

                Next

            End If

            ' lIterationControl also advances after the terminating empty row. With 2 typed rows
            ' it ends at 4.
            lIterationControl = lIterationControl + 1

        End While
        '------------------------------------

        Try
            ' Spans from the first row under Me.Range to row Count + lIterationControl - 1. With 2
            ' typed rows that is Count+1 to Count+3, which includes the empty row that stopped the
            ' scan.
            Me.pRangeOfNewLines = Me.Range(Me.WorksheetName, lRangeOfNewLines.Cells(lRangeOfNewLines.Rows.Count + 1, 1).address & ":" & lRangeOfNewLines.Cells(lRangeOfNewLines.Rows.Count + lIterationControl - 1, lRangeOfNewLines.Columns.Count).address).address
        Catch ex As System.Runtime.InteropServices.COMException
            ' Failures while resolving the range are only traced, and the stored address is left
            ' empty.
            System.Diagnostics.Trace.WriteLine("BExItemGrid.OnNewLines3: " & ex.Message)
            pRangeOfNewLines = ""
        Catch ex As System.NullReferenceException
            System.Diagnostics.Trace.WriteLine("BExItemGrid.OnNewLines4: " & ex.Message)
            pRangeOfNewLines = ""
        End Try

#End Region

        Me.pNewLinesReported = True
    End Sub

    ''' <summary>
    ''' pChangeLog is declared with a Handles clause, so assigning it here connects
    ''' pChangeLog_DoNewLinesExist to the new provider's change log.
    ''' </summary>
    Protected Overrides Sub SetDataProvider(ByVal iDataProvider As String)
        MyBase.SetDataProvider(iDataProvider)
        If MyBase.DataProvider Is Nothing = False Then
            Me.pChangeLog = DataProvider.ChangeLog
        End If
    End Sub


    ''' <summary>
    ''' Answers the change log's query through the ByRef flag. It only ever sets cNewLines to True,
    ''' so other handlers' answers are not overwritten.
    ''' </summary>
    Private Sub pChangeLog_DoNewLinesExist(ByRef cNewLines As Boolean) Handles pChangeLog.DoNewLinesExist

#Region "New Lines Grid"

        If DataProvider.Request.State.SupportsNewLines = False Then Exit Sub

        Dim lFirstCell As String
        Dim lCellHasValue As Boolean
        Dim lRangeOfNewLinesFirstColumn As Object


        If Me.oClipArea.ClipModeY <> BExClipArea.ClipMode.Full Then
            'false -> do nothing use old solution
            Exit Sub
        End If

        If Me.oClipArea.ClipModeX <> BExClipArea.ClipMode.Full Then
            'true -> do nothing use old solution
            Exit Sub
        End If

        ' Runs at most once while the flag stays set, because the flag is set at the end of this
        ' handler.
        If pNewLinesReported Then
            'false -> do nothing use old solution
            Exit Sub
        End If

        Dim lRangeOfNewLines As Object

        lRangeOfNewLinesFirstColumn = Me.Range

        lCellHasValue = False

        ' Only the first cell of the row directly below Me.Range decides whether new lines exist.
        ' A value whose text is empty counts as no new line.
        If lRangeOfNewLinesFirstColumn.Cells(lRangeOfNewLinesFirstColumn.Rows.Count + 1, 1).Value Is Nothing = False Then
            lFirstCell = lRangeOfNewLinesFirstColumn.Cells(lRangeOfNewLinesFirstColumn.Rows.Count + 1, 1).Value.ToString
            If lFirstCell <> "" Then
                cNewLines = True
                lCellHasValue = True
            End If
        End If

        ' When nothing was typed, the entry row under DataRange has its formats cleared, as
        ' OnNewLines also does.
        If lCellHasValue = False Then

            'Set all cells in new columns borders -> clearformats
            lRangeOfNewLines = Me.oClipArea.DataRange

            Dim lRangeOfNewLine As Object
            With Me

                lRangeOfNewLine = .Range(WorksheetName, lRangeOfNewLines(lRangeOfNewLines.Rows.Count + 1, 1).address & ":" & lRangeOfNewLines(lRangeOfNewLines.Rows.Count + 1, lRangeOfNewLines.Columns.Count).address)

                lRangeOfNewLine.clearFormats()

            End With

        End If

        ' Set in both branches; this is what lets OnNewLines run afterwards.
        pNewLinesReported = True

#End Region

    End Sub


    Protected Overrides Sub OnDispose()
        ' Releasing the change-log reference detaches the event handler before base disposal.
        pChangeLog = Nothing
        MyBase.OnDispose()
    End Sub

#End Region

#Region "ERROR Classes"

    ''' <summary>
    ''' Has only a parameterless constructor, so it carries no message and is told apart by its type
    ''' alone.
    ''' </summary>
    Friend Class ConvertToLocalFailed
        Inherits Exception

        Public Sub New()
            MyBase.New()
        End Sub
    End Class

#End Region

End Class
