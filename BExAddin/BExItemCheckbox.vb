' Shows the members of one dimension as a row or column of worksheet checkboxes, with Submit and
' Clear buttons, and turns the ticked boxes into filter values for that dimension. SetAttributes
' reads the settings and raises pDimensionChanged when any of them differs, OnNewResultSet loads
' the member table into pTable, and RenderData creates or refreshes one checkbox per row, writes a
' VBA Click sub for each control and records each control's raw key in pKeys. The generated subs
' pass a control name and value to RaiseCheckBoxClick or RaiseButtonClick; OnCheckBoxClick keeps
' pCheckedBoxes from such pairs, and the Submit and Clear handlers set or remove the dimension's
' filters and execute again. The layout cursors pPreviousLeft and pPreviousTop are shared by
' AddCheckbox and the button methods, so the boxes must be placed before the buttons.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication

<CLSCompliant(False)> _
Partial Public Class BExItemCheckbox
    Inherits BExExcelItem

#Region "member variables"

    ''' <summary>
    ''' When true, the AutoFit event autofits every column of the worksheet; it is stored as "X" or
    ''' "".
    ''' </summary>
    Private pAutoFit As Boolean
    ''' <summary>
    ''' Passed to GetMemberList to choose where the member list is read from; stored as one of three
    ''' label strings.
    ''' </summary>
    Private pReadMode As BExDimension.BExDimensionReadMode = BExDimension.BExDimensionReadMode.DimensionTable
    ''' <summary>
    ''' The dimension key, used both to look the dimension up in the request and as the column name
    ''' in pTable rows; an empty value makes RenderData stop before drawing anything.
    ''' </summary>
    Private pDimension As String
    ''' <summary>
    ''' Caps the number of boxes. RenderData stops only when it equals lIndex + 1, which is at least
    ''' 1, so zero or a negative value shows every row.
    ''' </summary>
    Private pNumberOfDisplayedValues As Integer
    Private pPresentation As BExDimension.BExDimensionPresentation = BExDimension.BExDimensionPresentation.TEXT
    Private pTextType As BExDimension.BExDimensionTextType = BExDimension.BExDimensionTextType.DEFAULT
    ''' <summary>
    ''' Filled by OnNewResultSet; while it is Nothing, RenderData creates no boxes or buttons but
    ''' still resizes the item range.
    ''' </summary>
    Private pTable As DataTable = Nothing
    ''' <summary>
    ''' Raw (unescaped) keys of the ticked boxes, handed as filter values to the Submit executer;
    ''' emptied by Clear and by Create.
    ''' </summary>
    Private pCheckedBoxes As IList = New ArrayList
    ''' <summary>
    ''' Next free position in points for new controls; 0 means start at the range's own cell. Both
    ''' cursors survive between renders and are reset only when pDimensionChanged is set.
    ''' </summary>
    Private pPreviousLeft As Single
    Private pPreviousTop As Single
    ''' <summary>
    ''' True lays the boxes out side by side; comes from DISPLAY_STYLE = "X".
    ''' </summary>
    Private pDisplayHorizontal As Boolean
    ''' <summary>
    ''' Names of checkbox controls created by AddCheckbox, which RenderClearOldRange deletes one by
    ''' one.
    ''' </summary>
    Private pNames As IList = New ArrayList
    ''' <summary>
    ''' The member key of each checkbox name, which RenderData rewrote into the name.
    ''' </summary>
    Private pKeys As New Hashtable
    ''' <summary>
    ''' Set by SetAttributes when the range or any setting differs; RenderData clears all controls,
    ''' resets the cursors and then clears the flag.
    ''' </summary>
    Private pDimensionChanged As Boolean
#End Region

#Region "properties"

    Public ReadOnly Property Dimension() As String
        Get
            Return pDimension
        End Get
    End Property

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.IMAGE_335)
        End Get
    End Property

    ''' <summary>
    ''' Only Back and BackToStart are offered, matching the entries CreateStandardContextMenu makes
    ''' always visible.
    ''' </summary>
    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Dim lEntries As New ArrayList
            lEntries.Add(BExItemContextMenu.BExEntries.Back)
            lEntries.Add(BExItemContextMenu.BExEntries.BackToStart)
            Return CType(lEntries.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())
        End Get
    End Property

    Public ReadOnly Property Presentation() As BExDimension.BExDimensionPresentation
        Get
            Return pPresentation
        End Get
    End Property

    ''' <summary>
    ''' A new properties form bound to this item is built on each read.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertiesForm() As System.Windows.Forms.Form
        Get
            Return New BExItemCheckboxProperties(Me)
        End Get
    End Property

    Public ReadOnly Property TextType() As BExDimension.BExDimensionTextType
        Get
            Return Me.pTextType
        End Get
    End Property

#End Region

#Region "methods"

#Region "render"

    ''' <summary>
    ''' Finds the control by name or creates a checkbox; only a newly created control is positioned,
    ''' while value, colour and caption are set on every call. Returns the control, or Nothing in
    ''' design mode or after an error.
    ''' </summary>
    Private Function AddCheckbox(ByVal iText As String, ByVal iIndex As Integer, ByVal iName As String, ByVal iValue As Boolean, ByVal iRange As Object) As Object
        Dim lOLEObject As Object = Nothing
        ' Range coordinates in points, truncated to whole numbers.
        Dim lLeft As Integer = CInt(iRange.Left)
        Dim lTop As Integer = CInt(iRange.Top)
        Dim lName As String = iName
        Dim lWidth As Integer

        Try
            Trace.WriteLine("Rendering of Radio :" & lName)
            If BExMenu.DesignMode = False Then
                Try
                    ' A missing name throws a COMException here, which leaves lOLEObject as
                    ' Nothing so the control is created below.
                    lOLEObject = Me.Worksheet.OLEObjects.Item(lName)
                Catch ex As COMException
                    'nicht vorhanden nicht tragisch
                End Try

                If lOLEObject Is Nothing Then
                    lOLEObject = Me.Worksheet.OLEObjects.Add(ClassType:="Forms.Checkbox.1", Link:=False, DisplayAsIcon:=False)
                    lOLEObject.Name = lName
                    ' Recorded so RenderClearOldRange can delete it later.
                    pNames.Add(lName)
                    lWidth = CInt(lOLEObject.Object.Width)
                    ' Horizontal: each box goes at the cursor and the cursor moves on by its
                    ' width. Example: range left 48 and widths of 72 give boxes at 48, 120 and
                    ' 192, leaving pPreviousLeft at 264.
                    If pDisplayHorizontal Then
                        If pPreviousLeft = 0 Then
                            lOLEObject.Object.Left = lLeft
                            pPreviousLeft = lLeft + lWidth
                        Else
                            lOLEObject.Object.Left = pPreviousLeft
                            pPreviousLeft = pPreviousLeft + lWidth
                        End If
                        lOLEObject.Object.Top = lTop
                    Else
                        lOLEObject.Object.Left = lLeft
                        ' Vertical: the same with heights. Example: top 30 and heights of 18 give
                        ' boxes at 30, 48 and 66, leaving pPreviousTop at 84, where
                        ' AddSubmitButton then places its button.
                        If pPreviousTop = 0 Then
                            pPreviousTop = lTop + lOLEObject.Object.Height
                            lOLEObject.Object.Top = lTop
                        Else
                            lOLEObject.Object.Top = pPreviousTop
                            pPreviousTop = pPreviousTop + lOLEObject.Object.Height
                        End If
                    End If
                End If
                ' Also applied to an existing control, so every render refreshes the tick state
                ' from the current filter values.
                lOLEObject.Object.Value = iValue
                lOLEObject.Object.BackColor = RGB(239, 247, 255)
                lOLEObject.Object.Caption = iText
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        Return lOLEObject
    End Function

    ''' <summary>
    ''' Places the button named after the item plus "_Submit"; unlike the checkboxes, its position
    ''' is set on every call. Horizontal puts it 20 points below the range top, vertical puts it at
    ''' pPreviousTop, below the last box.
    ''' </summary>
    Private Sub AddSubmitButton(ByVal iIndex As Integer, ByVal iRange As Object)
        Dim lOLEObject As Object = Nothing
        Dim lName As String = ""
        lName = MyBase.Name & "_Submit"

        Try
            Trace.WriteLine("Rendering of button :" & lName)
            If BExMenu.DesignMode = False Then
                Try
                    lOLEObject = Me.Worksheet.OLEObjects.Item(lName)
                Catch ex As COMException
                    'nicht vorhanden nicht tragisch
                End Try

                If lOLEObject Is Nothing Then
                    lOLEObject = Me.Worksheet.OLEObjects.Add(ClassType:="Forms.CommandButton.1", Link:=False, DisplayAsIcon:=False)
                    lOLEObject.Name = lName
                End If
                lOLEObject.Object.Caption = BExAddInTexts.Submit
                If pDisplayHorizontal Then
                    lOLEObject.Left = iRange.Left
                    lOLEObject.Top = iRange.Top + 20

                Else
                    lOLEObject.Left = iRange.Left
                    lOLEObject.Top = pPreviousTop

                End If
                lOLEObject.Visible = True
                lOLEObject.Activate()
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as AddSubmitButton for the "_Clear" button, but shifted right by the button's own width
    ''' so it sits beside Submit.
    ''' </summary>
    Private Sub AddClearButton(ByVal iIndex As Integer, ByVal iRange As Object)
        Dim lOLEObject As Object = Nothing
        Dim lName As String = Name & "_Clear"

        Try
            Trace.WriteLine("Rendering of button :" & lName)
            If BExMenu.DesignMode = False Then
                Try
                    lOLEObject = Me.Worksheet.OLEObjects.Item(lName)
                Catch ex As COMException
                    'nicht vorhanden nicht tragisch
                End Try

                If lOLEObject Is Nothing Then
                    lOLEObject = Me.Worksheet.OLEObjects.Add(ClassType:="Forms.CommandButton.1", Link:=False, DisplayAsIcon:=False)
                    lOLEObject.Name = lName
                End If
                lOLEObject.Object.Caption = "Clear"
                If pDisplayHorizontal Then
                    lOLEObject.Left = iRange.Left + lOLEObject.Width
                    lOLEObject.Top = iRange.Top + 20
                Else
                    lOLEObject.Left = iRange.Left + lOLEObject.Width
                    lOLEObject.Top = pPreviousTop
                End If
                lOLEObject.Visible = True
                lOLEObject.Activate()
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Horizontal makes the range 4 rows by iIndex + 1 columns, vertical makes it iIndex + 1 rows
    ''' by 3 columns. A missing range raises a NullReferenceException, which is only traced.
    ''' </summary>
    Private Sub AdjustItemRange(ByVal iIndex As Integer, ByVal iRange As Object)
        Try
            If pDisplayHorizontal Then
                RangeAddress = (Me.Worksheet.Range(Me.Worksheet.Cells(iRange.Row, iRange.Column), Me.Worksheet.Cells(iRange.Row + 3, iRange.Column + iIndex))).Address
            Else
                RangeAddress = (Me.Worksheet.Range(Me.Worksheet.Cells(iRange.Row, iRange.Column), Me.Worksheet.Cells(iRange.Row + iIndex, iRange.Column + 2))).Address
            End If
        Catch ex As NullReferenceException
            Trace.WriteLine("BExITemCheckbox.AdjustItemRange: 01")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the application's AutoFit event and fits every column of the sheet, not only the
    ''' item's columns.
    ''' </summary>
    Private Sub AutoFit() Handles oBExApplication.AutoFit
        Try
            If pAutoFit = True Then
                Me.Worksheet.Columns.AutoFit()
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a VBA Click sub for one checkbox into the code module of the item's worksheet, so
    ''' that a click reaches the add-in. Find is checked first, so rendering again does not add a
    ''' second sub. Access to the VBA project is needed; a COMException becomes a front-end message.
    ''' </summary>
    Private Sub CallbackCode(ByVal iName As String, ByVal iIndex As Integer)
        Dim lCodeName As String = iName
        Dim lClassModule As Object
        Try
            lClassModule = Me.Application.Workbook.VBProject.VBComponents.Item(Worksheet.CodeName)
            If Not lClassModule.CodeModule.Find(lCodeName & "_Click()", 1, 1, lClassModule.CodeModule.CountOfLines, 1000) Then
                lClassModule.CodeModule.InsertLines(1, "public sub " & lCodeName & "_Click()")
                lClassModule.CodeModule.InsertLines(2, "  Dim lRadioName as string")
                lClassModule.CodeModule.InsertLines(3, "  Dim lValue as Boolean")
                lClassModule.CodeModule.InsertLines(4, "  lRadioName = """ & lCodeName & """")
                ' The generated sub reads the control's own Value, so the callback carries the
                ' tick state after the click.
                lClassModule.CodeModule.InsertLines(5, "  lValue = " & lCodeName & ".Value")
                lClassModule.CodeModule.InsertLines(6, "  set BEx1 = Application.Run(""BExAnalyzer.xla!GetBEx"")")
                lClassModule.CodeModule.InsertLines(7, "  call BEx1.RaiseCheckBoxClick(Parent.Name, lRadioName,lValue)")
                lClassModule.CodeModule.InsertLines(8, "End sub")
            End If

        Catch ex As COMException
            Me.Application.Messages.AddFrontEndMessage("AVB", BExAddInTexts.AccesstoVisualbasicprojectfailed, dramevel.bi.et.analyzer.api.BExMessage.MessageType.Error, "BExItemCheckBox - " & MyBase.Name, "102", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the Click sub for the Submit button; it passes the sheet name and the button name to
    ''' RaiseButtonClick, and OnSubmitButtonClick checks that name. Unlike the checkbox version,
    ''' existing front-end messages are cleared before the error message is added.
    ''' </summary>
    Private Sub CallbackCodeForSubmit()
        Dim lCodeName As String = MyBase.Name & "_Submit"
        Dim lClassModule As Object
        Try
            lClassModule = Me.Application.Workbook.VBProject.VBComponents.Item(Worksheet.CodeName)
            If Not lClassModule.CodeModule.Find(lCodeName & "_Click()", 1, 1, lClassModule.CodeModule.CountOfLines, 1000) Then
                lClassModule.CodeModule.InsertLines(1, "public sub " & lCodeName & "_Click()")
                lClassModule.CodeModule.InsertLines(2, "  set BEx1 = Application.Run(""BExAnalyzer.xla!GetBEx"")")
                lClassModule.CodeModule.InsertLines(3, "  call BEx1.RaiseButtonClick(Parent.Name, """ & lCodeName & """)")
                lClassModule.CodeModule.InsertLines(4, "End sub")
            End If

        Catch ex As COMException
            Me.Application.Messages.ClearFEMessages()
            Me.Application.Messages.AddFrontEndMessage("AVB", BExAddInTexts.AccesstoVisualbasicprojectfailed, dramevel.bi.et.analyzer.api.BExMessage.MessageType.Error, "BExItemCheckBox - " & MyBase.Name, "102", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as CallbackCodeForSubmit for the "_Clear" button, whose name OnClearButtonClick checks.
    ''' </summary>
    Private Sub CallbackCodeForClear()
        Dim lCodeName As String = MyBase.Name & "_Clear"
        Dim lClassModule As Object
        Try
            lClassModule = Me.Application.Workbook.VBProject.VBComponents.Item(Worksheet.CodeName)
            If Not lClassModule.CodeModule.Find(lCodeName & "_Click()", 1, 1, lClassModule.CodeModule.CountOfLines, 1000) Then
                lClassModule.CodeModule.InsertLines(1, "public sub " & lCodeName & "_Click()")
                lClassModule.CodeModule.InsertLines(2, "  set BEx1 = Application.Run(""BExAnalyzer.xla!GetBEx"")")
                lClassModule.CodeModule.InsertLines(3, "  call BEx1.RaiseButtonClick(Parent.Name, """ & lCodeName & """)")
                lClassModule.CodeModule.InsertLines(4, "End sub")
            End If

        Catch ex As COMException
            Me.Application.Messages.AddFrontEndMessage("AVB", BExAddInTexts.AccesstoVisualbasicprojectfailed, dramevel.bi.et.analyzer.api.BExMessage.MessageType.Error, "BExItemCheckBox - " & MyBase.Name, "102", "RSR_EXCEL_RUNTIME", True, "", "", "", "")
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

#End Region

#Region "context menu"

    Protected Overrides Sub CreateStandardContextMenu()

        Me(BExItemContextMenu.BExEntries.Back) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.BackToStart) = BExItemContextMenu.BExVisibility.Always

    End Sub

#End Region

#Region "create / deserialise / serialise"

    ''' <summary>
    ''' The name and tick lists are reset after the base Create, and controls are rendered only
    ''' outside design mode.
    ''' </summary>
    Protected Overrides Sub Create(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)
        MyBase.Create(iParameter)
        Me.pCheckedBoxes = New ArrayList
        Me.pNames = New ArrayList

        If (BExMenu.DesignMode = False) Then
            Me.RenderData()
        End If
    End Sub

    ''' <summary>
    ''' Writes the settings as name/value pairs, using the same names and strings that SetAttributes
    ''' parses, so a round trip keeps the settings.
    ''' </summary>
    Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()
        Dim lBExDeserItemProp As BExDeSer_ItemProp
        Dim lList As New ArrayList

        lList.AddRange(MyBase.GetAttributes)

        lBExDeserItemProp.Name = "AUTOFIT"
        If Me.pAutoFit = True Then
            lBExDeserItemProp.Value = "X"
        Else
            lBExDeserItemProp.Value = ""
        End If
        lList.Add(lBExDeserItemProp)


        lBExDeserItemProp.Name = "DISPLAY_STYLE"
        If Me.pDisplayHorizontal = True Then
            lBExDeserItemProp.Value = "X"
        Else
            lBExDeserItemProp.Value = ""
        End If
        lList.Add(lBExDeserItemProp)

        lBExDeserItemProp.Name = "DIMENSION"
        lBExDeserItemProp.Value = Me.pDimension
        lList.Add(lBExDeserItemProp)

        lBExDeserItemProp.Name = "MAX_DISPLAY_VALUE"
        ' Written as a decimal string, which SetAttributes reads back with CInt.
        lBExDeserItemProp.Value = Me.pNumberOfDisplayedValues.ToString
        lList.Add(lBExDeserItemProp)

        lBExDeserItemProp.Name = "READ_MODE"
        If Me.pReadMode = BExDimension.BExDimensionReadMode.DimensionTable Then
            lBExDeserItemProp.Value = "Dimension table (D)"
        ElseIf Me.pReadMode = BExDimension.BExDimensionReadMode.MasterdataTable Then
            lBExDeserItemProp.Value = "Masterdata table (M)"
        ElseIf Me.pReadMode = BExDimension.BExDimensionReadMode.PostedData Then
            lBExDeserItemProp.Value = "Posted values (Q)"
        End If
        lList.Add(lBExDeserItemProp)

        lBExDeserItemProp.Name = "PRESENTATION"
        If Me.pPresentation = BExDimension.BExDimensionPresentation.KEY Then
            lBExDeserItemProp.Value = "KEY"
        ElseIf Me.pPresentation = BExDimension.BExDimensionPresentation.TEXT Then
            lBExDeserItemProp.Value = "TEXT"
        ElseIf Me.pPresentation = BExDimension.BExDimensionPresentation.KEY_TEXT Then
            lBExDeserItemProp.Value = "KEY_TEXT"
        ElseIf Me.pPresentation = BExDimension.BExDimensionPresentation.TEXT_KEY Then
            lBExDeserItemProp.Value = "TEXT_KEY"
        End If
        lList.Add(lBExDeserItemProp)

        lBExDeserItemProp.Name = "TEXTTYPE"
        If Me.pTextType = BExDimension.BExDimensionTextType.DEFAULT Then
            lBExDeserItemProp.Value = "DEFAULT"
        ElseIf Me.pTextType = BExDimension.BExDimensionTextType.LONG Then
            lBExDeserItemProp.Value = "LONG"
        ElseIf Me.pTextType = BExDimension.BExDimensionTextType.MIDDLE Then
            lBExDeserItemProp.Value = "MIDDLE"
        ElseIf Me.pTextType = BExDimension.BExDimensionTextType.SHORT Then
            lBExDeserItemProp.Value = "SHORT"
        End If
        lList.Add(lBExDeserItemProp)

        Return CType(lList.ToArray(GetType(BExDeSer_ItemProp)), BExDeSer_ItemProp())
    End Function

#End Region

#Region "communication events"

    ''' <summary>
    ''' Every ButtonClick reaches every handler, so the name check keeps only this item's Clear
    ''' button. Tick states are not changed here; RenderData sets them from the dimension's filters.
    ''' </summary>
    Private Sub OnClearButtonClick(ByVal iButtonName As String) Handles oBExApplication.ButtonClick
        If iButtonName <> Name & "_Clear" Then Exit Sub
        Trace.WriteLine("OnClearButtonClick BExItemCheckBox")
        If CommunicationFactory.Connected = False Then
        End If
        If CommunicationFactory.Connected = True Then
            Me.pCheckedBoxes.Clear()
            ' Removes all filters on the item's dimension, then runs the executer through
            ' ProcessExecuteAndRenderExecuter.
            Dim lExecuter As New BExThreads.ProcessRemoveFilterExecuter(Me.DataProvider.Request.Dimensions.Item(Me.pDimension).Filters, False)
            BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter(Me.Application, lExecuter))
        End If
    End Sub

    ''' <summary>
    ''' Reloads the member list on each new result set. If loading fails, pTable keeps its previous
    ''' table; a lost connection shows the server error box.
    ''' </summary>
    Protected Overrides Sub OnNewResultSet()
        If Not Me.DataProvider Is Nothing Then
            Dim lDimension As BExDimension = Me.DataProvider.Request.Dimensions.Item(Me.pDimension)
            If Not lDimension Is Nothing Then
                Try
                    pTable = lDimension.GetMemberList(Me.pTextType, Me.pPresentation, Me.pReadMode)
                Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException
                    BExTools.ShowServerErrorBox(ex)
                Catch ex As Exception
                    BExXMessage.RaiseXMessage(ex)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reacts only to this item's Submit button and, when connected, sets the dimension's filter
    ''' values to the keys in pCheckedBoxes.
    ''' </summary>
    Private Sub OnSubmitButtonClick(ByVal iButtonName As String) Handles oBExApplication.ButtonClick
        If iButtonName <> Name & "_Submit" Then Exit Sub
        Dim lcheckedvalues As IList = New ArrayList
        Trace.WriteLine("OnSubmitButtonClick BExItemCheckBox")
        If CommunicationFactory.Connected = False Then
        End If
        If CommunicationFactory.Connected = True Then
            Dim lExecuter As New BExThreads.ProcessSetFilterValuesExecuter(Me.DataProvider.Request.Dimensions.Item(Me.pDimension).Filters, Me.pCheckedBoxes, "", False)
            BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter(Me.Application, lExecuter))
        End If
    End Sub

    ''' <summary>
    ''' Keeps the value of a box of this item in pCheckedBoxes while it is ticked, for Submit. The
    ''' value is the key that RenderData recorded for the box's name.
    ''' </summary>
    Private Sub OnCheckBoxClick(ByVal iCheckBoxName As String, ByVal iValue As Boolean) Handles oBExApplication.CheckBoxClick
        ' Clicks are ignored while there is no data provider or no such dimension.
        Dim lDimension As BExDimension = If(Me.DataProvider Is Nothing, Nothing, Me.DataProvider.Request.Dimensions(pDimension))
        If lDimension Is Nothing Then Exit Sub
        ' Names without an entry in pKeys, such as another item's boxes, give Nothing and are
        ' ignored.
        Dim lValue As String = CStr(pKeys(iCheckBoxName))
        If lValue Is Nothing Then Exit Sub
        ' Removing before adding keeps each key at most once. Example: ticking "A" twice leaves
        ' one "A", and unticking it removes it.
        Me.pCheckedBoxes.Remove(lValue)
        If iValue Then Me.pCheckedBoxes.Add(lValue)
    End Sub

#End Region

    ''' <summary>
    ''' Deletes the checkboxes recorded in pNames and the two buttons; a control that is already
    ''' gone raises a COMException, which is traced. The generated VBA Click subs stay in the
    ''' module.
    ''' </summary>
    Protected Overrides Sub RenderClearOldRange()
        For j As Integer = 0 To Me.pNames.Count - 1
            Try
                Me.Worksheet.OLEObjects(pNames.Item(j)).Delete()
            Catch ex As COMException
                Trace.WriteLine("BExItemCheckbox:RenderClearOldRange 01" & ex.Message)
            End Try
        Next

        Try
            Me.Worksheet.OLEObjects(Me.Name & "_Submit").Delete()
        Catch ex As COMException
            ' nicht tragisch, nicht vorhanden
            Trace.WriteLine("BExItemCheckbox:RenderClearOldRange 01" & ex.Message)
        End Try
        Try
            Me.Worksheet.OLEObjects(Me.Name & "_Clear").Delete()
        Catch ex As COMException
            ' nicht tragisch, nicht vorhanden
            Trace.WriteLine("BExItemCheckbox:RenderClearOldRange 01" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' With no data provider all controls are removed; in design mode nothing is drawn. Otherwise
    ''' one box is drawn per member row, up to the cap, followed by the buttons, and the item range
    ''' is then resized.
    ''' </summary>
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        Dim lObject As Object
        Dim lChecked As Boolean
        If Me.DataProvider Is Nothing Then
            Me.RenderClearOldRange()
        Else
            Dim lDimension As BExDimension
            Dim lFilter As BExFilter

            Dim lFilterValues As IList = New ArrayList

            Dim lIndex As Integer
            Dim lUniqueName As String
            Dim lKey As String
            Dim lTarget As Object
            Try
                If BExMenu.DesignMode = False Then
                    If pDimension = "" Then
                        Exit Sub
                    End If
                    ' A changed setting deletes every control and resets both cursors,
                    ' so all checkboxes are recreated and placed again. Without this, existing
                    ' controls keep their old position and only their value and caption are
                    ' updated.
                    If Me.pDimensionChanged = True Then
                        pPreviousTop = 0
                        pPreviousLeft = 0
                        Me.RenderClearOldRange()
                        Me.pDimensionChanged = False
                    End If
                    ' An item without a range is removed from the application's items instead of
                    ' being drawn.
                    If Me.Range Is Nothing Then
                        Application.Items.Delete(Name)
                        Exit Sub
                    End If
                    lDimension = Me.DataProvider.Request.Dimensions(pDimension)
                    If lDimension Is Nothing Then
                        Exit Sub
                    End If

                    ' The Low value of each filter is collected, and a box is ticked when its raw
                    ' key appears among them.
                    For Each lFilter In lDimension.Filters
                        lFilterValues.Add(lFilter.Low)
                    Next
                    Me.MergeStyles(True)
                    lIndex = 0

                    lTarget = Me.Range

                    If Not pTable Is Nothing Then
                        For Each lRowTable As DataRow In pTable.Rows
                            ' Each row holds, in the column named after the dimension, a member
                            ' object; structures are keyed by ElementUID and characteristics by
                            ' CharacteristicValueInternal.
                            lObject = lRowTable.Item(pDimension)
                            If lDimension.IsStructure = True Then
                                lUniqueName = CStr(lObject.ElementUID)
                            Else
                                lUniqueName = CStr(lObject.CharacteristicValueInternal)
                            End If
                            If lFilterValues.Contains(lUniqueName) Then
                                lChecked = True
                            Else
                                lChecked = False
                            End If
                            ' The raw key is kept before escaping, because pKeys and the filters
                            ' need the original value.
                            lKey = lUniqueName

                            ' The key becomes part of a control name and of a VBA sub name, so
                            ' "#", backslash, slash and space are replaced with letters, and
                            ' any other character that is not a letter, digit or underscore
                            ' becomes an underscore. Two keys that differ only in these
                            ' characters could still end up with the same name.
                            If lUniqueName = "#" Then
                                lUniqueName = "HASH"
                            End If

                            ' Example: the key "A/B 1" becomes "AFWDSLAB 1", then "AFWDSLABWZX1";
                            ' for an item named "CB" the control name becomes "CB_AFWDSLABWZX1".
                            lUniqueName = lUniqueName.Replace("\", "BCKSLA")
                            lUniqueName = lUniqueName.Replace("/", "FWDSLA")
                            lUniqueName = lUniqueName.Replace(" ", "WZX")
                            lUniqueName = Regex.Replace(lUniqueName, "[^\p{L}\p{Nd}_]", "_")

                            If Not lDimension.IsStructure Then
                                ' Characteristic boxes are prefixed with the item name; structure
                                ' boxes get the fixed prefix "K1_" instead.
                                lUniqueName = Me.Name & "_" & lUniqueName
                                lObject = AddCheckbox(CType(lObject, BExDimension.CharacteristicValue).toString, lIndex, lUniqueName, lChecked, lTarget)
                            Else
                                lUniqueName = "K1_" & lUniqueName
                                lObject = AddCheckbox(CType(lObject, BExMember).toString, lIndex, lUniqueName, lChecked, lTarget)
                            End If
                            ' Links the escaped control name to the raw key, which OnCheckBoxClick
                            ' looks up.
                            pKeys(lUniqueName) = lKey
                            Me.CallbackCode(lUniqueName, lIndex)

                            ' Stops after pNumberOfDisplayedValues boxes. In every case lIndex
                            ' ends equal to the number of boxes drawn. Example: a cap of 3 with 10
                            ' rows draws boxes 0, 1 and 2 and leaves lIndex at 3.
                            If Me.pNumberOfDisplayedValues = lIndex + 1 Then
                                lIndex += 1
                                Exit For
                            End If
                            lIndex += 1
                        Next

                        ' Must come after the loop, because vertical layout puts the buttons at
                        ' the pPreviousTop left by the last box.
                        Me.AddSubmitButton(lIndex, lTarget)
                        Me.CallbackCodeForSubmit()
                        Me.AddClearButton(lIndex, lTarget)
                        Me.CallbackCodeForClear()

                    End If
                    ' Example: 5 boxes passes 8, giving 9 rows by 3 columns when vertical, or 4
                    ' rows by 9 columns when horizontal.
                    Me.AdjustItemRange(lIndex + 3, lTarget)

                    ' Both cursors are reset only when a setting changes, so new boxes
                    ' follow the ones already placed.
                End If
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End If

    End Sub

    Protected Overrides Sub SetAttributes( _
        ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)
        Dim lOldDimension As String
        Dim lOldNumberOfDisplayedValues As Integer
        Dim lReadMode As BExDimension.BExDimensionReadMode
        Dim lPresentation As BExDimension.BExDimensionPresentation
        Dim lTextType As BExDimension.BExDimensionTextType
        Dim lOldHorizontal As Boolean
        Dim lAttributeValue As String
        ' The current address is read before the base call, so it can be compared with the new
        ' RANGE parameter.
        Dim lRangeAddress As String = Me.oRangeAddress
        If lRangeAddress <> iParameter.Item("RANGE") Then
            pDimensionChanged = True
        Else
            pDimensionChanged = pDimensionChanged
        End If
        MyBase.SetAttributes(iParameter)

        ' Any value other than "X" switches autofit off.
        If iParameter.Item("AUTOFIT") = "X" Then
            Me.pAutoFit = True
        Else
            Me.pAutoFit = False
        End If

        lOldHorizontal = pDisplayHorizontal
        If iParameter.Item("DISPLAY_STYLE") = "X" Then
            Me.pDisplayHorizontal = True
        Else
            Me.pDisplayHorizontal = False
        End If
        If lOldHorizontal <> pDisplayHorizontal Then
            pDimensionChanged = True
        Else
            pDimensionChanged = pDimensionChanged
        End If

        lOldDimension = pDimension
        Me.pDimension = iParameter.Item("DIMENSION")
        If lOldDimension <> pDimension Then
            pDimensionChanged = True
        Else
            pDimensionChanged = pDimensionChanged
        End If

        lOldNumberOfDisplayedValues = pNumberOfDisplayedValues
        ' An empty value defaults to 20; a non-numeric value makes CInt throw, so the settings
        ' after it are not read.
        If iParameter.Item("MAX_DISPLAY_VALUE") <> "" Then
            Me.pNumberOfDisplayedValues = CInt(iParameter.Item("MAX_DISPLAY_VALUE"))
        Else
            pNumberOfDisplayedValues = 20
        End If
        If lOldNumberOfDisplayedValues <> pNumberOfDisplayedValues Then
            pDimensionChanged = True
        Else
            pDimensionChanged = pDimensionChanged
        End If

        lReadMode = pReadMode
        lAttributeValue = iParameter.Item("READ_MODE")
        ' An unrecognised string leaves the read mode as it was and raises no change.
        If lAttributeValue = "Posted values (Q)" Then
            Me.pReadMode = BExDimension.BExDimensionReadMode.PostedData
        ElseIf lAttributeValue = "Masterdata table (M)" Then
            Me.pReadMode = BExDimension.BExDimensionReadMode.MasterdataTable
        ElseIf lAttributeValue = "Dimension table (D)" Then
            Me.pReadMode = BExDimension.BExDimensionReadMode.DimensionTable
        End If
        If lReadMode <> pReadMode Then
            pDimensionChanged = True
        Else
            pDimensionChanged = pDimensionChanged
        End If

        lPresentation = pPresentation
        lAttributeValue = iParameter.Item("PRESENTATION")
        ' As with the read mode, an unknown string keeps the current presentation.
        If lAttributeValue = "KEY" Then
            Me.pPresentation = BExDimension.BExDimensionPresentation.KEY
        ElseIf lAttributeValue = "TEXT" Then
            Me.pPresentation = BExDimension.BExDimensionPresentation.TEXT
        ElseIf lAttributeValue = "KEY_TEXT" Then
            Me.pPresentation = BExDimension.BExDimensionPresentation.KEY_TEXT
        ElseIf lAttributeValue = "TEXT_KEY" Then
            Me.pPresentation = BExDimension.BExDimensionPresentation.TEXT_KEY
        End If
        If lPresentation <> pPresentation Then
            pDimensionChanged = True
        Else
            pDimensionChanged = pDimensionChanged
        End If

        lTextType = pTextType
        lAttributeValue = iParameter.Item("TEXTTYPE")
        If lAttributeValue = "DEFAULT" Then
            Me.pTextType = BExDimension.BExDimensionTextType.DEFAULT
        ElseIf lAttributeValue = "LONG" Then
            Me.pTextType = BExDimension.BExDimensionTextType.LONG
        ElseIf lAttributeValue = "MIDDLE" Then
            Me.pTextType = BExDimension.BExDimensionTextType.MIDDLE
        ElseIf lAttributeValue = "SHORT" Then
            Me.pTextType = BExDimension.BExDimensionTextType.SHORT
        End If
        If lTextType <> pTextType Then
            pDimensionChanged = True
        Else
            pDimensionChanged = pDimensionChanged
        End If

        ' With a data provider, a front-end update is started so the new settings, and any
        ' pDimensionChanged flag, are applied.
        If Not Me.DataProvider Is Nothing Then
            BExThreads.ProcessFrontendUpdate(Me.Application, False)
        End If

    End Sub

    ''' <summary>
    ''' Right-clicking inside the item's range cancels Excel's own menu, and in design mode shows
    ''' the item's design context menu at the cursor position.
    ''' </summary>
    Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick
        If BExExcelItem.IsSubSet(Me.Range, Me.Range(iSheetName, iRangeAddress)) Then
            Dim abBexItemCheckBoxContextMenu As BexItemCheckBoxContextMenu
            Dim lX As Integer
            Dim lY As Integer
            Dim lNumberOfColumns As Integer = (Me.Range(iSheetName, iRangeAddress).Column - Me.Range.Column + 1)
            Dim lNumberOfRows As Integer = (Me.Range(iSheetName, iRangeAddress).Row - Me.Range.Row + 1)

            lX = System.Windows.Forms.Cursor.Position.X
            lY = System.Windows.Forms.Cursor.Position.Y
            abBexItemCheckBoxContextMenu = New BexItemCheckBoxContextMenu(Me)
            If BExMenu.DesignMode = True Then
                abBexItemCheckBoxContextMenu.ShowDesignContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, lX, lY)
            End If

            cCancel = True
        End If
    End Sub

#End Region

End Class
