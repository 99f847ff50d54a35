' Shows a query result's text elements as a block of worksheet cells and saves which of them are
' shown. SetAttributes reads the on/off flags from a parameter into pDisplayValues and the option
' fields, and GetAttributes writes the same names back out. RenderData clears the previous named
' area and chooses elements through pDisplayValues, which can be widened by the static-filter
' option or by the stored parameter. It queues each cell through DisplayText, writes the cells,
' and assigns styles in one batch per style. It then resizes the item range and points the
' workbook name at it. When the result has no text elements, a fixed list of element names takes
' the place of the per-element IDs in both directions.
Imports BExAnalyzer = dramevel.bi.et.analyzer.api
Imports BExAPI = dramevel.bi.et.analyzer.api

Public Class BExItemTextElement
    Inherits BExExcelItem

#Region "Member"
    Private pAuthor As Boolean
    Private pQueryName As Boolean
    Private pCurrentUser As Boolean
    Private pInfoprovider As Boolean
    Private pLastChangedTime As Boolean
    Private pLastChangedBy As Boolean
    Private pLastRefreshedTime As Boolean
    Private pKeyDate As Boolean
    Private pQueryDescription As Boolean
    Private pRolluptime As Boolean
    ''' <summary>
    ''' When set, DisplayText puts the caption in the anchor column and the value one column to the
    ''' right, so the rendered block is two columns wide instead of one.
    ''' </summary>
    Private pDisplayCaption As Boolean

    Private pAutoFit As Boolean
    Private pDisplayAllStaticFilters As Boolean
    ''' <summary>
    ''' Set of element IDs or fixed element names to display. Only key membership is tested, and
    ''' every value stored is "X". It is created in the constructor, so it is never Nothing.
    ''' </summary>
    Private pDisplayValues As IDictionary
    ''' <summary>
    ''' Decides whether value cells get cFilterStyle and whether RenderClearOldRange removes
    ''' formatting (Clear) or only contents (ClearContents).
    ''' </summary>
    Private pDisplayFormats As Boolean 'BAE1081506
    ''' <summary>
    ''' Last parameter given to SetAttributes. It stays Nothing until then, and
    ''' AddFiltersFromParameter returns early in that case.
    ''' </summary>
    Private pParameterList As BExAnalyzer.BExParameter ' BAE0368832
#End Region


#Region "constants"
    ' BAE1083574 Changes for 1.1 AL2 -->
    Private Const cAuthor As String = "AUTHOR"
    ''' <summary>
    ''' These names are the keys used by SetDisplayValuesFromConstants and FillProperties when the
    ''' result offers no text elements to take IDs from.
    ''' </summary>
    Private Const cModUser As String = "MODUSER"
    Private Const cInfocube As String = "INFOCUBE"
    Private Const cReptName As String = "REPTNAME"
    Private Const cRollUpTime As String = "ROLLUPTIME"
    Private Const cModTime As String = "MODTIME"
    Private Const cSRDate As String = "SRDATE"
    Private Const cReptTxtLg As String = "REPTXTLG"
    Private Const cUser As String = "SYUSER"
    Private Const cSyUzeit As String = "SYUZEIT"
    ' <-- BAE1083574

    Private Const cFilterStyle As String = "SAPBEXfilterItem"
    ''' <summary>
    ''' Both style names are also markers: RenderData sorts the queued cells by comparing
    ''' TextRenderer.Style against them.
    ''' </summary>
    Private Const cChaTextStyle As String = "SAPBEXchaText"
#End Region

#Region "Accessor"

#Region "Excel"
    Public Overrides ReadOnly Property AutoFitEnabled() As Boolean
        Get
            Try
                ' A hidden first column or first row turns auto-fit off whatever pAutoFit holds. A
                ' Range of Nothing surfaces as NullReferenceException and also yields False.
                If Me.Range.Columns(1).hidden = True Then
                    Return False
                End If
                If Me.Range.Rows(1).hidden = True Then
                    Return False
                End If
            Catch ex As NullReferenceException
                Return False
            End Try
            Return pAutoFit
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayFormats() As Boolean
        Get
            Return pDisplayFormats
        End Get
    End Property

#End Region

    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            ' Lists the same three entries that CreateStandardContextMenu makes always visible.
            Dim lList As ArrayList = New ArrayList
            lList.Add(BExItemContextMenu.BExEntries.Back)
            lList.Add(BExItemContextMenu.BExEntries.BackToStart)
            lList.Add(BExItemContextMenu.BExEntries.QueryProperties)
            Return CType(lList.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertiesForm() As System.Windows.Forms.Form
        Get
            Return New BExItemTextElementProperties(Me)
        End Get
    End Property
#End Region

#Region "Internal Methods"

    Private Sub AdjustItemRange(ByVal iRange As Object, _
                                ByVal iColumnCounter As Integer, _
                                ByVal iCounter As Integer)
        Try
            ' Spans iCounter rows and iColumnCounter + 1 columns from the anchor. Example: anchor
            ' B3 (row 3, column 2) with iCounter 4 and iColumnCounter 1 gives B3:C6.
            RangeAddress = Me.Worksheet.Range(Me.Worksheet.Cells(iRange.Row, iRange.Column), _
                                              Me.Worksheet.Cells(iRange.Row + iCounter - 1, iRange.Column + iColumnCounter)).address
        Catch ex As System.Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemTextElement.AdjustItemRange:  ")
        End Try
    End Sub

    Private Sub AddAllFiltersToDisplayCollection(ByVal iTextElement As BExAPI.BExTextElement)
        ' Only elements of type "F" or "V" qualify. An ID is added once and is never removed here,
        ' so it stays shown until SetAttributes clears the set.
        If iTextElement.Type = "F" Or iTextElement.Type = "V" Then
            If Not pDisplayValues.Contains(iTextElement.ID) Then
                pDisplayValues.Add(iTextElement.ID, "X")
            End If
        End If
    End Sub

    Private Sub AddFiltersFromParameter(ByVal iTextElement As BExAPI.BExTextElement)
        If pParameterList Is Nothing Then
            Exit Sub
        End If
        ' Picks up IDs that were flagged "X" in the last parameter but were not among the result's
        ' elements when SetAttributes ran.
        If pParameterList.Exist(iTextElement.ID, "X") Then
            If Not pDisplayValues.Contains(iTextElement.ID) Then
                pDisplayValues.Add(iTextElement.ID, "X")
            End If
        End If
    End Sub

#End Region

    Public Sub New()
        pDisplayValues = New Hashtable
    End Sub

    Protected Overrides Sub Create(ByVal iParameter As BExAnalyzer.BExParameter)

        MyBase.Create(iParameter)
    End Sub

    Protected Overrides Sub CreateStandardContextMenu()
        Me(BExItemContextMenu.BExEntries.Back) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.BackToStart) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.QueryProperties) = BExItemContextMenu.BExVisibility.Always
    End Sub

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return dramevel.bi.et.common.BExSharedImageList.FileName(dramevel.bi.et.common.BExSharedImageList.BExImage.Hierarchy_Name_Template)
        End Get
    End Property

    ''' <summary>
    ''' One pending cell write. RenderData reads Row, Column, Value and Style from it after all
    ''' elements have been queued.
    ''' </summary>
    Friend Structure TextRenderer
        Friend Row As Integer
        Friend Column As Integer
        Friend Value As String
        Friend Style As String
        Friend Address As String
    End Structure

    ''' <summary>
    ''' ePosition is the running row offset shared with RenderData. It rises by one per call even if
    ''' the add fails, so when RenderData finishes it equals the number of rows used.
    ''' </summary>
    Private Sub DisplayText(ByVal iCaption As String, _
                            ByVal iValue As String, _
                            ByRef ePosition As Integer, _
                            ByVal iRangeColumn As Integer, _
                            ByVal iRangeRow As Integer, _
                            ByVal iSheet As Object, _
                            ByVal cList As IDictionary)

        Dim lTextRenderer As TextRenderer
        Dim lPostitionColumn As Integer
        If pDisplayCaption Then
            lTextRenderer.Column = iRangeColumn
            lTextRenderer.Row = iRangeRow + ePosition
            lTextRenderer.Value = iCaption
            lTextRenderer.Style = cChaTextStyle
            ' The structure is both key and value in the Hashtable. The caption cell and the value
            ' cell differ in column, and rows differ per call, so the keys of one render do not
            ' collide. The Hashtable returns them in no fixed order, which is why each entry
            ' carries its own position.
            cList.Add(lTextRenderer, lTextRenderer)
            lPostitionColumn = 1
        Else
            lPostitionColumn = 0
        End If
        Try
            lTextRenderer.Column = iRangeColumn + lPostitionColumn
            lTextRenderer.Row = iRangeRow + ePosition
            lTextRenderer.Value = iValue
            'BAE1081506 -->
            If pDisplayFormats Then
                lTextRenderer.Style = cFilterStyle
            Else
                ' With formats off, Style is set to Nothing here, so the cell gets no style later
                ' and keeps its current one.
                lTextRenderer.Style = Nothing
            End If
            '<-- BAE1081506
            cList.Add(lTextRenderer, lTextRenderer)
        Catch exc As System.Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemTextElement.DisplayTest: " & exc.Message)
        End Try

        ePosition = ePosition + 1

    End Sub

    ''' <summary>
    ''' Emits the twelve fixed names in a set order, each flagged "X" when present in pDisplayValues
    ''' and "" otherwise. GetAttributes uses it when no result text elements are available.
    ''' </summary>
    Private Sub FillProperties(ByRef iPropList As ArrayList)
        Dim lPosList As BExAnalyzer.BExDeSer_ItemProp

        If pDisplayValues.Contains(cAuthor) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If

        lPosList.Name = cAuthor
        iPropList.Add(lPosList)

        If pDisplayValues.Contains(cModUser) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cModUser
        iPropList.Add(lPosList)
        If pDisplayValues.Contains("ROLLUP_DATE") Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = "ROLLUP_DATE"
        iPropList.Add(lPosList)

        If pDisplayValues.Contains("ROLLUP_TIME") Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = "ROLLUP_TIME"
        iPropList.Add(lPosList)
        If pDisplayValues.Contains(cInfocube) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cInfocube
        iPropList.Add(lPosList)
        If pDisplayValues.Contains(cReptName) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cReptName
        iPropList.Add(lPosList)
        If pDisplayValues.Contains(cRollUpTime) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cRollUpTime
        iPropList.Add(lPosList)
        If pDisplayValues.Contains(cModTime) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cModTime
        iPropList.Add(lPosList)
        If pDisplayValues.Contains(cSRDate) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cSRDate
        iPropList.Add(lPosList)

        If pDisplayValues.Contains(cReptTxtLg) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cReptTxtLg
        iPropList.Add(lPosList)

        If pDisplayValues.Contains(cUser) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cUser
        iPropList.Add(lPosList)

        If pDisplayValues.Contains(cSyUzeit) Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lPosList.Name = cSyUzeit
        iPropList.Add(lPosList)
    End Sub

    Protected Overrides Function GetAttributes() As BExAnalyzer.BExDeSer_ItemProp()
        Dim lReturnList As ArrayList = New ArrayList
        Dim lPosList As BExAnalyzer.BExDeSer_ItemProp
        ' Base attributes come first, then this item's options. SetAttributes reads the same
        ' names, so renaming one here must be matched there.
        lReturnList.AddRange(MyBase.GetAttributes)

        '' BAE0383145 -->
        lPosList.Name = "DISPLAY_STATIC_FILTERS"
        If pDisplayAllStaticFilters Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lReturnList.Add(lPosList)
        'End BAE0383145

        'BAE1081506 -->
        lPosList.Name = "DISPLAY_FORMATS"
        If pDisplayFormats Then
            lPosList.Value = "X"
        Else
            lPosList.Value = ""
        End If
        lReturnList.Add(lPosList)
        '<-- BAE1081506

        If Not Me.DataProvider Is Nothing AndAlso Not Me.DataProvider.Result Is Nothing Then
            ' An existing result with zero text elements falls back to the fixed name list, as
            ' does a missing data provider or result.
            If Me.DataProvider.Result.TextElements.Count = 0 Then
                Me.FillProperties(lReturnList)
            Else
                Dim lTextElement As BExAPI.BExTextElement
                For Each lTextElement In Me.DataProvider.Result.TextElements
                    ' Runs before the flag is read, so an ID that was flagged in the stored
                    ' parameter is reported as "X" even if it has not been rendered yet.
                    Me.AddFiltersFromParameter(lTextElement) ' BAE0368832
                    lPosList.Name = lTextElement.ID
                    lPosList.Value = IIf(pDisplayValues.Contains(lTextElement.ID), "X", "")
                    lReturnList.Add(lPosList)
                Next
            End If
        Else
            Me.FillProperties(lReturnList)
        End If

        lPosList.Name = "AUTOFIT"
        lPosList.Value = IIf(pAutoFit, "X", "")
        lReturnList.Add(lPosList)

        'ID 04088851: properties for Caption of text and filters
        lPosList.Name = "DISPLAY_CAPTION"
        lPosList.Value = IIf(pDisplayCaption, "X", "")
        lReturnList.Add(lPosList)

        Return CType(lReturnList.ToArray(GetType(BExAnalyzer.BExDeSer_ItemProp)), BExAnalyzer.BExDeSer_ItemProp())
    End Function

    Protected Overrides Sub OnIsInRange(ByRef cIsInRange As Boolean)

        ' Always reports the anchor as not in range, whatever the position.
        cIsInRange = False ' Check if Anker is Still in Range ?

    End Sub

#Region "ROLAP"
    Protected Overrides Sub RenderClearOldRange()

        Try
            If Me.ExcelName <> "" Then ' BAE0321866 Only clear if there is no Name on the Result Row
                ' The name's value is a reference such as "=Sheet1!$B$3:$C$6". Cutting after the
                ' last "!" leaves "$B$3:$C$6", which is then resolved on this item's own
                ' worksheet. When ExcelName is empty nothing is cleared.
                Dim lExcelNameAddress As String = CType(Application.GetExcelValueForName(Me.ExcelName), String)
                If Not lExcelNameAddress Is Nothing Then
                    lExcelNameAddress = lExcelNameAddress.Substring(lExcelNameAddress.LastIndexOf("!") + 1)
                    If pDisplayFormats Then
                        Me.Range(Me.Worksheet.Name, lExcelNameAddress).Clear()
                    Else
                        Me.Range(Me.Worksheet.Name, lExcelNameAddress).ClearContents()
                    End If
                End If
            End If

        Catch ex As System.Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " & ex.Message)
        End Try

    End Sub

    ' Render The Result Data on the Spreadsheet
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)

        ' Changes for Workbook protection
        If BExMenu.DesignMode = True Then
            ' In design mode nothing is rendered or cleared.
            Exit Sub
        End If

        ' With no data provider the old cells are cleared. With a provider but no result (the
        ' check below), the old cells are left as they are.
        If Me.DataProvider Is Nothing Then
            ' Clear
            Me.RenderClearOldRange()
            Exit Sub
        End If

        If Me.DataProvider.Result Is Nothing Then
            Exit Sub
        End If

        Dim lDisplayList As Hashtable = New Hashtable

        Dim lExcelDataRange As Object

        Try
            If Me.Application.Properties.ApplicationMode = BExAnalyzer.BExApplicationProperties.BExApplicationMode.Analysis Then

                ' Clears before writing, so a shorter result does not leave stale rows below the
                ' new block.
                Me.RenderClearOldRange()
                lExcelDataRange = Me.Range

                If lExcelDataRange Is Nothing Then
                    ' A missing range removes this item from the application's item collection
                    ' before anything is written.
                    Me.Application.Items.Delete(Me.Name)
                    Exit Sub
                End If

                Me.MergeStyles(True)

                Dim lSheet As Object = Me.Worksheet
                Dim lRangeColumn As Integer = lExcelDataRange.column
                Dim lRangeRow As Integer = lExcelDataRange.Row
                ' Starts at 0 and is advanced by DisplayText, so after the loop it holds the
                ' number of rows written.
                Dim lPosition As Integer

                Dim lTextElement As BExAPI.BExTextElement
                For Each lTextElement In Me.DataProvider.Result.TextElements

                    ' With the static-filter option every F/V element is shown. Otherwise only
                    ' elements flagged in the stored parameter are added. In both cases IDs
                    ' already in pDisplayValues stay shown.
                    If pDisplayAllStaticFilters Then  ' BAE0383145
                        Me.AddAllFiltersToDisplayCollection(lTextElement)
                    Else
                        Me.AddFiltersFromParameter(lTextElement) ' BAE0368832
                    End If

                    If pDisplayValues.Contains(lTextElement.ID) Then
                        DisplayText(lTextElement.Caption, _
                                    lTextElement.Value, _
                                    lPosition, _
                                    lRangeColumn, _
                                    lRangeRow, _
                                    lSheet, lDisplayList)
                    End If
                Next

                Dim lText As String = ""
                Dim lFilters As String = ""
                Dim lAddress As Object

                ' BAE1082756
                ' Style of Filters is set directly in cell -> do not replace the style.
                Dim lTextElement1 As TextRenderer

                ' Writes each queued value, then collects cell addresses per style. Cells whose
                ' Style is Nothing (formats off) join neither list, so their current style is
                ' kept.
                For Each lTextElement1 In lDisplayList.Keys
                    lAddress = lSheet.range(lSheet.Cells(lTextElement1.Row, lTextElement1.Column), lSheet.Cells(lTextElement1.Row, lTextElement1.Column))
                    lAddress.Value = lTextElement1.Value
                    If lTextElement1.Style = cFilterStyle Then ' BAE1081506
                        ' Each address is prefixed by the separator. For example, filter cells B3
                        ' and B4 on Sheet1 build a separator, then "Sheet1!$B$3", a separator,
                        ' then "Sheet1!$B$4", and the leading separator is removed before use.
                        lFilters = lFilters & BExConnect.ListSeparator & lSheet.Name & "!" & lAddress.address
                    ElseIf lTextElement1.Style = cChaTextStyle Then
                        lText = lText & BExConnect.ListSeparator & lSheet.Name & "!" & lAddress.address
                    End If
                Next

                ' Set chatextStyle and filterstyle
                If lText.Length > 1 Then
                    lText = lText.Substring(1)
                    ' A single AssignStyle call per style covers all of its cells instead of one
                    ' call per cell.
                    BExConnect.AssignStyle(Me.Application.Workbook.name, Me.Worksheet.name, lText, cChaTextStyle)
                End If
                If lFilters.Length > 1 Then
                    lFilters = lFilters.Substring(1)
                    BExConnect.AssignStyle(Me.Application.Workbook.name, Me.Worksheet.name, lFilters, cFilterStyle)
                End If

                ' When no row was written, the range keeps its previous address. Otherwise the
                ' width is one column, plus one when captions are shown.
                If lPosition >= 1 Then
                    Dim lPositionColumn As Integer
                    If pDisplayCaption Then
                        lPositionColumn = 1
                    End If
                    Me.AdjustItemRange(lExcelDataRange, lPositionColumn, lPosition)
                End If
            Else
                ' Outside analysis mode no elements are written; the whole range gets the "no
                ' applicable data" text.
                Me.Range.Value = BExAddInTexts.NoApplicableData
            End If

            If Me.ExcelName <> "" Then
                ' Single quotes inside the sheet name are doubled, as Excel formula syntax
                ' requires for quoted names. A sheet named Q'1 becomes 'Q''1'!$B$3:$C$6.
                Me.Application.SetNameAddress(Me.ExcelName, "='" & Me.Worksheet.Name.Replace("'", "''") & "'!" & Me.RangeAddress)
            End If

        Catch ex As Exception
            ' Any exception from the rendering steps is passed to RaiseXMessage instead of
            ' propagating to the caller.
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub
#End Region

    Protected Overrides Sub SetAttributes(ByVal iParameter As BExAnalyzer.BExParameter)
        MyBase.SetAttributes(iParameter)

        ' BAE0383145 Changes for 1.1 AL1 -->
        If iParameter.Item("DISPLAY_STATIC_FILTERS", 0) = "" Then
            ' Any non-empty value turns these two options on. AUTOFIT and DISPLAY_CAPTION below
            ' need exactly "X".
            pDisplayAllStaticFilters = False
        Else
            pDisplayAllStaticFilters = True
        End If
        ' <-- BAE0383145

        ' BAE1081506 -->
        If iParameter.Item("DISPLAY_FORMATS", 0) = "" Then
            pDisplayFormats = False
        Else
            pDisplayFormats = True
        End If
        '<-- BAE1081506

        Me.pDisplayValues.Clear()

        ' The set is rebuilt from scratch. Per-element IDs are used when the result has text
        ' elements, and the fixed names otherwise, matching the choice GetAttributes makes.
        If Not Me.DataProvider Is Nothing AndAlso Not Me.DataProvider.Result Is Nothing _
                AndAlso Me.DataProvider.Result.TextElements.Count > 0 Then
            Dim lTextElement As BExAPI.BExTextElement
            For Each lTextElement In Me.DataProvider.Result.TextElements
                If iParameter.Item(lTextElement.ID, 0) = "X" Then
                    pDisplayValues.Add(lTextElement.ID, "X")
                End If
            Next
        Else
            SetDisplayValuesFromConstants(iParameter)
        End If

        If iParameter.Item("AUTOFIT", 0) = "X" Then
            pAutoFit = True
        Else
            pAutoFit = False
        End If

        'ID 04088851
        If iParameter.Item("DISPLAY_CAPTION", 0) = "X" Then
            pDisplayCaption = True
        Else
            pDisplayCaption = False
        End If

        ' Stored last so that later renders and GetAttributes can look up flags for element IDs
        ' that appear only in a later result.
        pParameterList = iParameter ' BAE0368832
    End Sub

    ''' <summary>
    ''' Uses Add without a Contains check. Its only shown caller clears pDisplayValues just before,
    ''' and the twelve names are distinct, so no duplicate key arises.
    ''' </summary>
    Private Sub SetDisplayValuesFromConstants(ByVal iParameter As BExAnalyzer.BExParameter)
        If iParameter.Item(cAuthor, 0) = "X" Then
            pDisplayValues.Add(cAuthor, "X")
        End If

        If iParameter.Item(cModUser, 0) = "X" Then
            pDisplayValues.Add(cModUser, "X")
        End If

        If iParameter.Item(cInfocube, 0) = "X" Then
            pDisplayValues.Add(cInfocube, "X")
        End If

        If iParameter.Item(cReptName, 0) = "X" Then
            pDisplayValues.Add(cReptName, "X")
        End If

        If iParameter.Item(cRollUpTime, 0) = "X" Then
            pDisplayValues.Add(cRollUpTime, "X")
        End If

        If iParameter.Item(cModTime, 0) = "X" Then
            pDisplayValues.Add(cModTime, "X")
        End If

        If iParameter.Item(cSRDate, 0) = "X" Then
            pDisplayValues.Add(cSRDate, "X")
        End If

        If iParameter.Item(cReptTxtLg, 0) = "X" Then
            pDisplayValues.Add(cReptTxtLg, "X")
        End If

        If iParameter.Item(cUser, 0) = "X" Then
            pDisplayValues.Add(cUser, "X")
        End If

        If iParameter.Item(cSyUzeit, 0) = "X" Then
            pDisplayValues.Add(cSyUzeit, "X")
        End If

        If iParameter.Item("ROLLUP_DATE", 0) = "X" Then
            pDisplayValues.Add("ROLLUP_DATE", "X")
        End If

        If iParameter.Item("ROLLUP_TIME", 0) = "X" Then
            pDisplayValues.Add("ROLLUP_TIME", "X")
        End If
    End Sub

    Public Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick

        ' Acts only when the clicked range lies within this item's range. Clicks anywhere else are
        ' left to other handlers.
        If BExExcelItem.IsSubSet(Me.Range, Me.Range(iSheetName, iRangeAddress)) Then
            Dim lExcelMenu As BExItemTextElementContextMenu
            Dim lColumn As Integer = Me.Range(iSheetName, iRangeAddress).Column - Me.Range.Column + 1
            Dim lRow As Integer = Me.Range(iSheetName, iRangeAddress).Row - Me.Range.Row + 1

            Dim lPosX As Integer
            Dim lPosY As Integer

            ' The menu opens at the mouse pointer's screen position, not at the cell.
            lPosX = System.Windows.Forms.Cursor.Position.X
            lPosY = System.Windows.Forms.Cursor.Position.Y

            lExcelMenu = New BExItemTextElementContextMenu(Me)

            ' Design mode gets the design-time menu. Both menus receive the clicked areas.
            If BExMenu.DesignMode = False Then
                lExcelMenu.ShowContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, lPosX, lPosY)
            Else
                lExcelMenu.ShowDesignContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, lPosX, lPosY)
            End If
            ' Reports the right-click as handled to the caller through the ByRef flag.
            cCancel = True
        End If

    End Sub

End Class
