' Places an ActiveX combo box on a worksheet that lists the members of one dimension and filters
' data providers by the chosen member. SetAttributes and GetAttributes turn the settings into
' name/value pairs and back. OnNewResultSet loads the member table into pTable, and RenderData
' creates or reuses the box and fills it from that table. CallbackCode writes a LostFocus macro
' into the sheet's code module that passes the box's name back to the add-in. OnComboBoxChange
' checks that name, and OnComboBoxChangeExecute maps the list index back to a row of pTable to set
' or remove the filter.
Option Explicit On 

Imports dramevel.bi.et.common
Imports dramevel.bi.et.analyzer.common
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication

<CLSCompliant(False)> Public Class BExItemDropDownBox
    Inherits BExExcelItem

    ''' <summary>
    ''' Technical name of the dimension shown. It is the key into Request.Dimensions and also the
    ''' column name used to read and sort pTable.
    ''' </summary>
    Private pDimension As String
    Private pReadMode As BExDimension.BExDimensionReadMode = BExDimension.BExDimensionReadMode.Display
    Private pPresentation As BExDimension.BExDimensionPresentation = BExDimension.BExDimensionPresentation.TEXT
    ''' <summary>
    ''' Last picked value: the CharacteristicValue or BExMember of the chosen row, or the All text
    ''' after a blank entry removed the filter.
    ''' </summary>
    Private pSelectedValue As Object
    ''' <summary>
    ''' Member list from the last OnNewResultSet. While it is Nothing, RenderData leaves the box
    ''' hidden and empty, and a selection does nothing.
    ''' </summary>
    Private pTable As DataTable
    ''' <summary>
    ''' When set, the dimension's text goes into the anchor cell and the box moves one column to the
    ''' right.
    ''' </summary>
    Private pDisplayLabel As Boolean
    Private pTextType As BExDimension.BExDimensionTextType = BExDimension.BExDimensionTextType.DEFAULT

    ''' <summary>
    ''' RenderData sets oAutofitRangeAddress only to the label cell, and only when a label is shown.
    ''' </summary>
    Public Overrides ReadOnly Property AutoFitEnabled() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Dimension() As String
        Get
            Return pDimension
        End Get
    End Property

    ''' <summary>
    ''' No context menu entries are offered for this item, and CreateStandardContextMenu is left
    ''' empty as well.
    ''' </summary>
    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Presentation() As BExDimension.BExDimensionPresentation
        Get
            Return pPresentation
        End Get
    End Property

    ''' <summary>
    ''' Builds a new properties dialog bound to this item on each read.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertiesForm() As System.Windows.Forms.Form
        Get
            Return New BExItemDropDownBoxProperties(Me)
        End Get
    End Property

    Public ReadOnly Property TextType() As BExDimension.BExDimensionTextType
        Get
            Return pTextType
        End Get
    End Property

    ''' <summary>
    ''' Makes sure the worksheet's code module holds a LostFocus macro for the box, so leaving the
    ''' box tells the add-in which box changed. Find searches the whole module for the handler name,
    ''' and the lines are inserted only when it is absent. Repeated calls from Create and every
    ''' RenderData therefore add no duplicates.
    ''' </summary>
    Private Sub CallbackCode()

        Try

            Dim mod1 As Object = Application.Workbook.VBProject.VBComponents.Item( _
                Worksheet.CodeName)

            If Not mod1.CodeModule.Find(Name & "_LostFocus", 1, 1, mod1.CodeModule.CountOfLines, 1000) Then
                ' The eight lines go at the top of the module. The macro ignores its own errors,
                ' fetches the add-in object through Application.Run and calls RaiseComboBoxChange
                ' with the sheet and box names.
                mod1.CodeModule.InsertLines(1, "private sub " & Name & "_LostFocus()")
                mod1.CodeModule.InsertLines(2, "  Dim lComboBoxName as string")
                mod1.CodeModule.InsertLines(3, "  Dim BEx1 as Object")
                mod1.CodeModule.InsertLines(4, "  on error resume next")
                mod1.CodeModule.InsertLines(5, "  lComboBoxName = """ & Name & _
                    """")
                mod1.CodeModule.InsertLines(6, "  " & _
                    "set BEx1 = Application.Run(""BExAnalyzer.xla!GetBEx"")")
                mod1.CodeModule.InsertLines(7, "  " & _
                    "call BEx1.RaiseComboBoxChange(Parent.Name, lComboBoxName)")
                mod1.CodeModule.InsertLines(8, "End sub")

            End If
        Catch eCOM As COMException
            ' A COM failure here comes from reaching the workbook's code project. Earlier
            ' front-end messages are cleared so this one is shown alone.
            Application.Messages.ClearFEMessages()
            Application.Messages.AddFrontEndMessage("AVB", _
                BExAddInTexts.AccesstoVisualbasicprojectfailed, BExMessage.MessageType.ErrorMsg, _
                "BExItemDropDown - " & Name, "102", "RSR_EXCEL_RUNTIME", True, "", "", "", "")

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub CreateStandardContextMenu()
    End Sub

    ''' <summary>
    ''' Creating the item also installs the callback macro, so the box can report changes before its
    ''' first render.
    ''' </summary>
    Protected Overrides Sub Create(ByVal iParameter As api.BExParameter)
        MyBase.Create(iParameter)
        CallbackCode()
    End Sub

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.DropDownBoxIcon)
        End Get
    End Property

    ''' <summary>
    ''' Writes the settings as name/value pairs after the base attributes, using the same strings
    ''' SetAttributes reads, so a saved item loads back unchanged. Example: Master read mode, label
    ''' on and KEY_TEXT give READ_MODE "Masterdata table (M)", DISPLAY_LABEL "X" and PRESENTATION
    ''' "KEY_TEXT".
    ''' </summary>
    Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()

        Dim ret As New ArrayList
        Dim staX As BExDeSer_ItemProp

        ret.AddRange(MyBase.GetAttributes)

        staX.Name = "DIMENSION"
        staX.Value = pDimension
        ret.Add(staX)

        staX.Name = "READ_MODE"
        If pReadMode = BExDimension.BExDimensionReadMode.Display Then
            staX.Value = "Dimension table (D)"
        ElseIf pReadMode = BExDimension.BExDimensionReadMode.Master Then
            staX.Value = "Masterdata table (M)"
        ElseIf pReadMode = BExDimension.BExDimensionReadMode.Fact Then
            staX.Value = "Posted values (Q)"
        End If
        ret.Add(staX)

        staX.Name = "DISPLAY_LABEL"
        If pDisplayLabel = True Then
            staX.Value = "X"
        Else
            staX.Value = ""
        End If
        ret.Add(staX)

        staX.Name = "PRESENTATION"
        If pPresentation = BExDimension.BExDimensionPresentation.KEY Then
            staX.Value = "KEY"
        ElseIf pPresentation = BExDimension.BExDimensionPresentation.TEXT Then
            staX.Value = "TEXT"
        ElseIf pPresentation = BExDimension.BExDimensionPresentation.KEY_TEXT Then
            staX.Value = "KEY_TEXT"
        ElseIf pPresentation = BExDimension.BExDimensionPresentation.TEXT_KEY Then
            staX.Value = "TEXT_KEY"
        End If
        ret.Add(staX)

        staX.Name = "TEXTTYPE"
        If pTextType = BExDimension.BExDimensionTextType.DEFAULT Then
            staX.Value = "DEFAULT"
        ElseIf pTextType = BExDimension.BExDimensionTextType.LONG Then
            staX.Value = "LONG"
        ElseIf pTextType = BExDimension.BExDimensionTextType.MIDDLE Then
            staX.Value = "MIDDLE"
        ElseIf pTextType = BExDimension.BExDimensionTextType.SHORT Then
            staX.Value = "SHORT"
        End If
        ret.Add(staX)

        ' ToArray with the element type yields a typed array, which DirectCast can then convert.
        GetAttributes = DirectCast(ret.ToArray(GetType(BExDeSer_ItemProp)), _
                                   BExDeSer_ItemProp())
    End Function


    ''' <summary>
    ''' Every drop-down item receives each combo box event, so only the one whose name matches
    ''' reacts. While Excel events are switched off, changes are ignored.
    ''' </summary>
    Private Sub OnComboBoxChange(ByVal iComboBoxName As String) Handles oBExApplication.ComboBoxChange
        If (iComboBoxName = Name) And BExConnect.ExcelApplication.EnableEvents Then
            OnComboBoxChangeExecute()
        End If
    End Sub

    ''' <summary>
    ''' Runs a list of executers one after another inside a single Execute. This lets
    ''' ProcessExecuteAndRenderExecuter set the filters on all target providers before one
    ''' execute-and-render pass.
    ''' </summary>
    Private Class BExArrayListExecutor
        Inherits BExThreads.BExExecuter

        Private pArrayList As ArrayList

        Friend Sub New(ByVal iArrayList As ArrayList)
            pArrayList = iArrayList
        End Sub

        Public Overrides Sub Execute()
            ' Order follows the list, which was built in the order of TargetDataProviders.
            For Each lExecuter As BExThreads.BExExecuter In pArrayList
                lExecuter.Execute()
            Next
        End Sub

    End Class

    'Called by Excel on at the drop down value changes
    Private Sub OnComboBoxChangeExecute()
        Dim lXL As Object = Nothing
        Dim lExecuter As BExThreads.BExExecuter
        ' Holds the single internal key of the picked member, passed as the filter value list.
        Dim lFilterValues As New ArrayList
        Dim lExecuterList As New ArrayList
        Dim i As Integer

        Try
            ' The index is read from the live OLE object, so it reflects what the user picked on
            ' the sheet.
            lXL = Worksheet.OLEObjects.Item(Name)
            i = CInt(lXL.Object.ListIndex)

            ' ListIndex is -1 when nothing is picked, and then nothing happens. An index at or
            ' past the number of listed entries means a trailing blank entry, which removes the
            ' filter and sets the selection to All.
            If (i >= 0) And Not pTable Is Nothing Then
                ' The rows are taken in the same order and with the same selection as in
                ' RenderData, so the list index refers to the row that was shown.
                Dim lListedRows As New ArrayList
                For Each lListedRow As DataRow In pTable.Select(Nothing, pDimension & " ASC", _
                        DataViewRowState.Added)
                    If TypeOf lListedRow(pDimension) Is BExDimension.CharacteristicValue Then
                        lListedRows.Add(lListedRow)
                    End If
                Next
                ' Example: with three listed rows, the box shows entries 0 to 2 followed by blank
                ' entries. Index 1 picks the second sorted row, and index 3 falls to the Else
                ' branch.
                If i < lListedRows.Count Then
                    'Member selected
                    Dim lRow As DataRow = CType(lListedRows.Item(i), DataRow)
                    Dim lValue As Object = lRow.Item(Dimension)
                    ' A characteristic value is filtered by its internal key on every target data
                    ' provider that has this dimension. All of these are collected into one
                    ' executer.
                    If TypeOf lValue Is BExDimension.CharacteristicValue Then
                        Dim lChav As BExDimension.CharacteristicValue = CType(lValue, _
                                BExDimension.CharacteristicValue)
                        Dim lLocalValue As String = lChav.CharacteristicValueInternal
                        pSelectedValue = lValue
                        lFilterValues.Add(lLocalValue)
                        If (CommunicationFactory.Connected) Then
                            Dim lDataProvider As BExDataProvider
                            For Each lDataProvider In TargetDataProviders
                                ' Providers whose request lacks the dimension are skipped.
                                If Not lDataProvider.Request.Dimensions(pDimension) Is Nothing Then
                                    lExecuter = New BExThreads.ProcessSetFilterValuesExecuter( _
                                        lDataProvider.Request.Dimensions(pDimension).Filters, _
                                        lFilterValues, "", False)
                                    lExecuterList.Add(lExecuter)
                                End If
                            Next
                            ' Runs only when connected. Otherwise pSelectedValue changes but no
                            ' filter is applied.
                            BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter( _
                                Application, New BExArrayListExecutor(lExecuterList)))
                        End If

                    ElseIf TypeOf lValue Is BExMember Then
                        ' A BExMember is filtered by its ElementUID, and only on the item's own
                        ' DataProvider, not on the target providers.
                        Dim lMember As BExMember = CType(lValue, BExMember)
                        Dim lLocalValue As String = lMember.ElementUID
                        pSelectedValue = lValue
                        lFilterValues.Add(lLocalValue)
                        If (CommunicationFactory.Connected) Then
                            lExecuter = New BExThreads.ProcessSetFilterValuesExecuter( _
                                DataProvider.Request.Dimensions(pDimension).Filters, _
                                lFilterValues, "", False)
                            BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter( _
                                Application, lExecuter))
                        End If

                    End If
                Else
                    ' Removing the filter touches only the item's own DataProvider.
                    If (CommunicationFactory.Connected) Then
                        'No member selected: remove filter
                        lExecuter = New BExThreads.ProcessRemoveFilterExecuter( _
                        DataProvider.Request.Dimensions(pDimension).Filters, True)
                        BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter( _
                            Application, lExecuter))
                    End If

                    ' Set even when not connected, so the stored selection reads All either way.
                    pSelectedValue = BExAddInTexts.All
                End If
            End If


        Catch eCOM As COMException
            ' Only COM errors are caught here; they are reported through RaiseXMessage.
            BExXMessage.RaiseXMessage(eCOM)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes pTable from the dimension's member list using the configured text type,
    ''' presentation and read mode. It needs server state and a data provider whose request holds
    ''' the dimension; otherwise pTable keeps its previous contents.
    ''' </summary>
    Protected Overrides Sub OnNewResultSet()
        Dim lDimension As BExDimension

        If Not Application.ServerStateExists Then Exit Sub

        If Not DataProvider Is Nothing Then

            lDimension = DataProvider.Request.Dimensions(pDimension)
            If Not lDimension Is Nothing Then
                Try
                    pTable = lDimension.GetMemberList(pTextType, Me.pPresentation, _
                        pReadMode)
                Catch eCon As BExApplication.BExConnectionLostException
                    ' A lost connection shows the server error box, and other failures are
                    ' reported as messages. In both cases pTable is left unchanged.
                    BExTools.ShowServerErrorBox(eCon)
                Catch ex As Exception
                    BExXMessage.RaiseXMessage(ex)
                End Try
            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes the combo box from the sheet. If no object of that name exists, the COM error is
    ''' only traced.
    ''' </summary>
    Protected Overrides Sub RenderClearOldRange()
        Try
            Worksheet.OLEObjects(Name).Delete()
        Catch eCOM As COMException
            Trace.WriteLine("BExItemDropDown:RenderClearOldRange 01: " & eCOM.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Redraws the box from pTable. CallbackCode runs first so the macro exists even for a new box.
    ''' In design mode nothing is drawn. The OLE object is found by name and created as a Forms
    ''' combo box when missing, so repeated renders reuse one object.
    ''' </summary>
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        Dim lDimension As BExDimension
        Dim lValues(,) As String
        Dim lRangeTarget As Object
        Dim lXL As Object = Nothing
        Dim lCellRange As Object
        Dim i As Integer

        CallbackCode()

        If DataProvider Is Nothing Then Exit Sub

        Try
            If Not BExMenu.DesignMode Then
                Trace.WriteLine("Rendering of DropDownBox :" & Name)

                Try
                    ' A failed lookup means the box does not exist yet and leaves lXL as Nothing.
                    lXL = Worksheet.OLEObjects.Item(Name)
                Catch eCOM As COMException
                End Try
                If lXL Is Nothing Then
                    'kreiramo objekt
                    Try
                        lXL = Worksheet.OLEObjects.Add(ClassType:="Forms.ComboBox.1", _
                            Link:=False, DisplayAsIcon:=False)
                    Catch eCOM As COMException
                        ' If the control cannot be added, the error goes to the front-end messages
                        ' and rendering stops.
                        Application.Messages.AddFrontEndMessage("BRAIN", "BExDropDownBox: " & _
                        eCOM.Message, BExMessage.MessageType.ErrorMsg, "", "", "", False, "", "", "", "")
                        Exit Sub
                    End Try
                    ' The object's name ties it to the lookups in OnComboBoxChangeExecute,
                    ' RenderClearOldRange and SwitchToDesignMode, and to the generated macro name.
                    lXL.Name = Name
                End If

                lDimension = DataProvider.Request.Dimensions(pDimension)

                lRangeTarget = Range
                ' Without a range the item cannot be placed, so it is removed from the
                ' application's items.
                If lRangeTarget Is Nothing Then
                    Application.Items.Delete(Name)
                    Exit Sub
                End If

                ' A one-cell range at the top-left cell of the item's range.
                lCellRange = Worksheet.Range(Worksheet.Cells(lRangeTarget.Row, _
                                          lRangeTarget.column), Worksheet.Cells( _
                                          lRangeTarget.Row, lRangeTarget.column))
                MergeStyles(True)

                ' Example: for an item at B3 with the label on, B3 gets the dimension text in the
                ' label style and the box sits over C3. Without the label, the box sits over B3.
                If Not lDimension Is Nothing AndAlso pDisplayLabel Then
                    lCellRange.Value = lDimension.Text
                    'Autofit only the first one
                    oAutofitRangeAddress = CStr(lCellRange.Address())
                    BExConnect.AssignStyle _
                        (CStr(Application.Workbook.name), CStr(Worksheet.name), CStr(lCellRange.Address), "SAPBEXchaText")

                    lCellRange = Worksheet.Range(Worksheet.Cells(lRangeTarget.Row, _
                        lRangeTarget.column + 1), Worksheet.Cells(lRangeTarget.Row, _
                        lRangeTarget.column + 1))

                End If

                lXL.Left = lCellRange.Left
                lXL.Top = lCellRange.Top
                ' Hidden while cleared and refilled. It is shown again only when a member table
                ' exists.
                lXL.Visible = False
                lXL.Object.Clear()

                If Not (lDimension Is Nothing) AndAlso (Not pTable Is Nothing) Then
                    'Render data from exmaple table

                    ReDim lValues(pTable.Rows.Count, 0)

                    ' lValues has pTable.Rows.Count + 1 rows because the ReDim bound is inclusive.
                    ' Unfilled rows show as blank entries after the members, which
                    ' OnComboBoxChangeExecute treats as removing the filter. Example: 4 table
                    ' rows, of which 3 are characteristic values, fill indices 0 to 2 and leave 3
                    ' and 4 blank.
                    lXL.Object.ColumnCount = 1

                    Dim lSort As String = pDimension & " ASC"

                    ' The sort and row state must match OnComboBoxChangeExecute exactly. Only rows
                    ' in the Added state are taken.
                    Dim lRows() As DataRow = pTable.Select(Nothing, lSort, _
                        DataViewRowState.Added)

                    Dim lRow As DataRow
                    For Each lRow In lRows
                        If TypeOf lRow(pDimension) Is BExDimension.CharacteristicValue Then
                            lValues(i, 0) = CType(lRow(pDimension), _
                                BExDimension.CharacteristicValue).toString
                            i += 1
                        End If
                    Next

                    ' Assigning the two-dimensional array fills the whole list in one call.
                    lXL.Object.List = lValues
                    lXL.Visible = True
                    i += 1

                    If Not lDimension Is Nothing Then
                        ' The box text shows the dimension's current filter text rather than a
                        ' list entry.
                        lXL.Object.Text = lDimension.GetFilterText(60)
                    End If
                End If
            End If


            ' Also runs in design mode, where nothing else is drawn.
            BExConnect.ExcelApplication.ScreenUpdating = False

        Catch eCOM As BExApplication.BExConnectionLostException
            ' Connection loss is passed on to the caller, while any other error is reported here.
            Throw eCOM
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the settings back from the parameter set. Unknown strings leave the field unchanged,
    ''' so the field initializers act as defaults. DISPLAY_LABEL is true only for "X".
    ''' </summary>
    Protected Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
        MyBase.SetAttributes(iParameter)

        Dim lTemp As String

        'set range
        Dim lRangeAddress As String = iParameter.Item("RANGE", 0)

        ' If the address changes, the old cells are cleared before RangeAddress takes the new one,
        ' so no label is left behind.
        If Not Range Is Nothing Then
            If lRangeAddress <> Range.AddressLocal Then
                Range.Clear()
            End If
        End If

        RangeAddress = lRangeAddress

        'dimension
        pDimension = iParameter.Item("DIMENSION", 0)

        'Read mode
        lTemp = iParameter.Item("READ_MODE", 0)
        If lTemp = "Posted values (Q)" Then
            pReadMode = BExDimension.BExDimensionReadMode.Fact
        ElseIf lTemp = "Masterdata table (M)" Then
            pReadMode = BExDimension.BExDimensionReadMode.Master
        ElseIf lTemp = "Dimension table (D)" Then
            pReadMode = BExDimension.BExDimensionReadMode.Display
        End If

        lTemp = iParameter.Item("DISPLAY_LABEL", 0)
        If lTemp = "X" Then
            pDisplayLabel = True
        Else
            pDisplayLabel = False
        End If

        'pressentation
        lTemp = iParameter.Item("PRESENTATION", 0)
        If lTemp = "KEY" Then
            pPresentation = BExDimension.BExDimensionPresentation.KEY
        ElseIf lTemp = "TEXT" Then
            pPresentation = BExDimension.BExDimensionPresentation.TEXT
        ElseIf lTemp = "KEY_TEXT" Then
            pPresentation = BExDimension.BExDimensionPresentation.KEY_TEXT
        ElseIf lTemp = "TEXT_KEY" Then
            pPresentation = BExDimension.BExDimensionPresentation.TEXT_KEY
        End If

        'texttype
        lTemp = iParameter.Item("TEXTTYPE", 0)
        If lTemp = "DEFAULT" Then
            pTextType = BExDimension.BExDimensionTextType.DEFAULT
        ElseIf lTemp = "LONG" Then
            pTextType = BExDimension.BExDimensionTextType.LONG
        ElseIf lTemp = "MIDDLE" Then
            pTextType = BExDimension.BExDimensionTextType.MIDDLE
        ElseIf lTemp = "SHORT" Then
            pTextType = BExDimension.BExDimensionTextType.SHORT
        End If

        ' With a data provider present, a front-end update is started so the changed settings
        ' appear.
        If Not DataProvider Is Nothing Then
            BExThreads.ProcessFrontendUpdate(Application, False)
        End If

    End Sub

    ''' <summary>
    ''' Reacts only when the clicked range lies within this item's range, and positions the menu at
    ''' the mouse cursor. Excel's own menu is cancelled inside the range even outside design mode,
    ''' where no menu is shown.
    ''' </summary>
    Public Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick
        Dim lTestRange As Object
        Dim lLeft As Integer
        Dim lTop As Integer
        Dim lContextMenu As BexItemDropDownBoxContextMenu


        If BExExcelItem.IsSubSet(Range, _
            Range(iSheetName, iRangeAddress)) Then
            lTestRange = Range(iSheetName, iRangeAddress)

            lLeft = CInt(lTestRange.Column - Range.Column) + 1
            lTop = CInt(lTestRange.Row - Range.Row + 1)

            lLeft = Windows.Forms.Cursor.Position.X
            lTop = Windows.Forms.Cursor.Position.Y

            lContextMenu = New BexItemDropDownBoxContextMenu(Me)

            If BExMenu.DesignMode Then
                lContextMenu.ShowDesignContextMenu(lTestRange.Areas, _
                    lLeft, lTop)
            End If
            cCancel = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the live box and clears its cells, then sizes the design shape to the box so the
    ''' design view keeps the same footprint. A missing box or design shape is only traced.
    ''' </summary>
    Private Sub SwitchToDesignMode() Handles oBExApplication.SwitchToDesignMode
        MyBase.SwitchToDesignMode()

        Dim lXL As Object

        Try
            lXL = Worksheet.OLEObjects.Item(Name)
            If Not lXL Is Nothing Then
                lXL.Visible = False
                Range.Clear()
                DesignShape.Control.Height = lXL.Height
                DesignShape.Control.Width = lXL.Width
            End If
        Catch eCOM As COMException
            Trace.WriteLine("BExItemDropDown.SwitchToDesignMode: " & eCOM.Message)
        Catch eNull As NullReferenceException
            Trace.WriteLine("BExItemDropDown.SwitchToDesignMode: " & eNull.Message)
        End Try
    End Sub

End Class
