Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.addin.BExThreads
Imports dramevel.bi.et.common
Imports System.Collections.Generic

''''Class for the handling of radio buttons in excel
''''OLEObjects are places on the worksheet. Event handling for the OLEObject is necessary
<CLSCompliant(False)> _
Public Class BExItemRadio
    Inherits BExExcelItem

    Private pAutoFit As Boolean
    Private pDimensionChanged As Boolean
    Private pDimension As String
    Private pReadMode As BExDimension.BExDimensionReadMode = BExDimension.BExDimensionReadMode.Dimensiontable
    Private pPresentation As BExDimension.BExDimensionPresentation = BExDimension.BExDimensionPresentation.TEXT
    Private pTextType As BExDimension.BExDimensionTextType = BExDimension.BExDimensionTextType.DEFAULT
    Private pTable As DataTable = Nothing
    Private pNumberOfDisplayedValues As Integer
    Private pPreviousLeft As Single
    Private pPreviousTop As Single
    Private pDisplayHorizontal As Boolean
    Private pNames As IList = New ArrayList

    Public ReadOnly Property Dimension() As String
        Get
            Return pDimension
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertiesForm() As System.Windows.Forms.Form
        Get

            Return New BExItemRadioProperties(Me)
        End Get
    End Property

    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get

            Dim lTempArrayList As ArrayList = New ArrayList

            ''''Add 
            lTempArrayList.Add(BExItemContextMenu.BExEntries.Back)
            '''Add 
            lTempArrayList.Add(BExItemContextMenu.BExEntries.BackToStart)
            ' Only Back and BackToStart are offered for radio buttons.
            PossibleContextMenuEntries = DirectCast(lTempArrayList.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())

        End Get

    End Property

    Public ReadOnly Property Presentation() As BExDimension.BExDimensionPresentation
        Get
            Return pPresentation
        End Get
    End Property

    Public ReadOnly Property TextType() As BExDimension.BExDimensionTextType
        Get
            Return pTextType
        End Get
    End Property

    ''''<summary>
    ''''Add a <c>Radio on worksheet</c> at the given range
    ''''</summary>
    ''''<remarks></remarks>

    Private Function AddRadio(ByVal iText As String, ByVal iIndex As Integer, ByVal iName As String, ByVal iValue As Boolean, ByVal iRange As Object) As Object
        Dim lrtn As Object = Nothing
        '-- name to use
        Dim lNewRadioName As String
        Dim lLeft As Integer = iRange.Left
        Dim lTop As Integer = iRange.Top

        lNewRadioName = Name + "_" + iName   ' use_excel_macro

        Try
            Trace.WriteLine("Rendering of Radio :" + lNewRadioName)
            If Not BExMenu.DesignMode Then

                '''''If object already exists, don't create again
                Try
                    ' Item throws a COMException when no object has this name, which leaves lrtn
                    ' Nothing. An existing button is reused and keeps its position.
                    lrtn = Worksheet.OLEObjects.Item(lNewRadioName)
                Catch excpt As Runtime.InteropServices.COMException
                End Try
                If lrtn Is Nothing Then ''CreateNew

                    '--- add the radio button
                    lrtn = Worksheet.OLEObjects.Add(ClassType:="Forms.OptionButton.1", Link:=False, DisplayAsIcon:=False)
                    lrtn.Name = lNewRadioName
                    ' Only newly created buttons are recorded, and RenderClearOldRange deletes
                    ' exactly these names.
                    pNames.Add(lNewRadioName)
                    lrtn.Name = lNewRadioName

                    Dim lWidth As Integer = lrtn.Object.Width
                    ''''Radiobutton has to be rendered horizontal or vertical
                    If pDisplayHorizontal Then

                        ' The first button sits at the range's left. Each later one starts where
                        ' the previous one ends. Example: left 100, width 72 gives 100, 172, 244.
                        If pPreviousLeft = 0 Then

                            lrtn.Object.Left = lLeft
                            pPreviousLeft = lLeft + lWidth

                        Else
                            lrtn.Object.Left = pPreviousLeft
                            pPreviousLeft = pPreviousLeft + lWidth

                        End If

                        lrtn.Object.Top = lTop

                    Else
                        lrtn.Object.Left = lLeft
                        ' Vertical stacking: top 50 and height 18 give 50, 68, 86. pPreviousTop
                        ' always holds the top for the next button.
                        If pPreviousTop = 0 Then

                            pPreviousTop = lTop + lrtn.Object.Height
                            lrtn.Object.Top = lTop

                        Else
                            lrtn.Object.Top = pPreviousTop
                            pPreviousTop = pPreviousTop + lrtn.Object.Height

                        End If

                    End If

                End If

                ''''Always need to set the following properties to show it as selected
                lrtn.Object.Value = iValue
                ' Value, colour and caption are set on reused buttons too, so a re-render updates
                ' selection and text without recreating the control.
                lrtn.Object.BackColor = RGB(239, 247, 255)
                lrtn.Object.Caption = iText

            End If

        Catch excp As Exception

            Call BExXMessage.RaiseXMessage(excp)

        End Try

        Return lrtn

    End Function

    ''''<summary>
    ''''Adjust the cell offset for next button in excel when there are mulitple values in the dimension
    ''''</summary>
    ''''<param name="iRange">Range where the next button has to be added</param>

    Private Sub AdjustItemRange(ByVal iIndex As Integer, ByVal iRange As Object)
        '-- if valid range?
        If iRange Is Nothing Then Return

        If pDisplayHorizontal Then
            '------ adjust range
            RangeAddress = Worksheet.Range(Worksheet.Cells(iRange.Row, iRange.Column), Worksheet.Cells(iRange.Row + 3, iRange.Column + iIndex)).Address
        Else
            RangeAddress = Worksheet.Range(Worksheet.Cells(iRange.Row, iRange.Column), Worksheet.Cells(iRange.Row + iIndex, iRange.Column + 2)).Address

        End If
    End Sub

    ''''<summary>
    ''''AutoFit the column width and row height
    ''''</summary>
    ''''<remarks></remarks>

    Private Sub AutoFit() Handles oBExApplication.AutoFit
        Try

            ' Runs on the application's AutoFit event, but only when the AUTOFIT attribute was
            ' "X".
            If pAutoFit Then Worksheet.Columns.AutoFit()

        Catch excp As Exception

            Call BExXMessage.RaiseXMessage(excp)

        End Try
    End Sub

    '''<summary>
    '''Calls the set filter refresh tasks
    '''</summary>
    '''<param name="iRadioButtonName">name of selected button</param>
    '''<remarks></remarks>
    Private Sub OnButtonClick(ByVal iRadioButtonName As String) Handles oBExApplication.RadioButtonClick
        Dim lExecuteList As BExThreads.BExExecuter
        Dim lValueAsList As IList = New ArrayList
        Dim lExcutelist As IList = New ArrayList
        Trace.WriteLine("onButtonClick BExItemButton")
        If Not iRadioButtonName.StartsWith(Name + "_", StringComparison.Ordinal) Then Exit Sub
        ' Without server state, a logon is attempted first. If it still leaves no connection, the
        ' click is dropped.
        If Not Application.ServerStateExists Then
            'thread is modifiing BEx object model, quit Eventhandler
            '-- needed to be controlled (modal to user)
            Call BExConnect.Logon()
            If Not dramevel.bi.et.Communication.CommunicationFactory.Connected Then

                Exit Sub

            End If

        End If
        ''''Only if connected
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then

            Dim lFilterValue As api.BExParameter = New api.BExParameter

            ''''Strip from the ifgno 
            iRadioButtonName = iRadioButtonName.Substring(Name.Length + 1)
            If iRadioButtonName = "HASH" Then
                iRadioButtonName = "#"
            End If

            iRadioButtonName = iRadioButtonName.Replace("FWDSLA", "/")
            iRadioButtonName = iRadioButtonName.Replace("BCKSLA", "\")
            iRadioButtonName = iRadioButtonName.Replace("WZY", " ")
            lValueAsList.Add(iRadioButtonName)

            ' The refresh is queued before the filter executers, and BExArrayListExecutor runs
            ' them in list order, so the application is refreshed before filters are set.
            If Not Application.ServerStateExists Then
                Dim lExe As BExThreads.ProcessSubExecuter = New BExThreads.ProcessSubExecuter(AddressOf Me.RefreshAppl)
                lExcutelist.Add(lExe)
            End If

            For Each lDataProvider As BExDataProvider In TargetDataProviders

                ' Target data providers whose request lacks this dimension are skipped, not
                ' failed.
                If Not lDataProvider.Request.Dimensions(pDimension) Is Nothing Then

                    lExecuteList = New BExThreads.ProcessSetFilterValuesExecuter(lDataProvider.Request.Dimensions(pDimension).Filters, lValueAsList, "", False)
                    lExcutelist.Add(lExecuteList)


                End If
            Next
            BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter(Application, New BExArrayListExecutor(lExcutelist)))
        End If
    End Sub
    ''' <summary>
    ''' Runs a list of executers one after another in list order. The caller must pass an ArrayList,
    ''' because DirectCast throws InvalidCastException for any other IList.
    ''' </summary>
    Private Class BExArrayListExecutor
        Inherits BExThreads.BExExecuter

        Private pArrayList As ArrayList

        Friend Sub New(ByVal iArrayList As Object)

            Me.pArrayList = DirectCast(iArrayList, ArrayList)

        End Sub
        Public Overrides Sub Execute()
            Dim lExe As BExThreads.BExExecuter

            For Each lExe In Me.pArrayList
                lExe.Execute()
            Next
        End Sub
    End Class
    Private Sub RefreshAppl()
        Me.Application.Refresh()
    End Sub
    ''''<summary>
    ''''Insert the click procedure of the Radio button with new name
    ''''</summary>
    ''''<param name="iName">Actual name of the radio button</param>
    ''''<remarks></remarks>
    Private Sub CallbackCode(ByVal iName As String)
        Dim lModule As Object

        '-- name to use
        Dim lNewName As String = Name + "_" + iName   ' use_excel_macro

        Try

            lModule = Application.Workbook.VBProject.VBComponents.Item(Worksheet.CodeName)
            ' The procedure name must equal the OLE object name plus "_Click" so Excel routes the
            ' button's click to it. The Find check keeps re-renders from inserting a second copy.
            If Not lModule.CodeModule.Find(lNewName + "_Click()", 1, 1, lModule.CodeModule.CountOfLines, 1000) Then
                lModule.CodeModule.InsertLines(1, "public sub " + lNewName + "_Click()")
                lModule.CodeModule.InsertLines(2, "  Dim lRadioName as string")
                lModule.CodeModule.InsertLines(3, "  lRadioName = """ + lNewName + """")
                lModule.CodeModule.InsertLines(4, "  set BEx1 = Application.Run(""BExAnalyzer.xla!GetBEx"")")
                ' The generated macro passes the full object name, which reaches OnButtonClick
                ' through the add-in.
                lModule.CodeModule.InsertLines(5, "  call BEx1.RaiseRadioButtonClick(Parent.Name, lRadioName)")
                lModule.CodeModule.InsertLines(6, "End sub")

            End If

        Catch excp As Runtime.InteropServices.COMException

            ' A COMException here is reported as failed access to the workbook's VB project, not
            ' raised.
            Application.Messages.ClearFEMessages()
            Application.Messages.AddFrontEndMessage("AVB", BExAddInTexts.AccesstoVisualbasicprojectfailed, BExMessage.MessageType.ERr, "BExItemRadioButton - " & Name, "102", "RSR_EXCEL_RUNTIME", True, "", "", "", "")

        Catch excp As Exception

            Call BExXMessage.RaiseXMessage(excp)

        End Try

    End Sub

    '''<summary>
    '''Standard constructor
    '''</summary>
    '''<remarks></remarks>
    Public Sub New()
        MyBase.New()

    End Sub

    ''''<summary>
    ''''Overridden do nothing
    ''''</summary>
    ''''<remarks></remarks>
    ''''<seealso cref="BExExcelItem.CreateStandardContextMenu"></seealso>
    Protected Overrides Sub CreateStandardContextMenu()

    End Sub

    ''''<summary>
    ''''Set flags for dimension memberlist, call the underlying method
    ''''</summary>
    ''''<param name="iParameter">BExParameter to store the parameters</param>
    ''''<remarks></remarks>
    Protected Overrides Sub Create(ByVal iParameter As api.BExParameter)
        MyBase.Create(iParameter)
        ' Names from an earlier life of this item are discarded, so clearing only touches buttons
        ' created from now on.
        pNames = New ArrayList
        ''''when clicked in the designer menu, do not render
        If Not BExMenu.DesignMode Then

            '''Render Data if not called as part of designer mode
            RenderData()

        End If

    End Sub



    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.B_ImgTx_P01_RadioButtons)
        End Get
    End Property

    ''''<summary>
    ''''Serialize the properties or the radio button in an array
    ''''</summary>
    ''''<returns>Array of BExDeSer_ItemProp</returns>
    ''''<remarks></remarks>
    Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()
        Dim lTempList As ArrayList = New ArrayList
        ' BExDeSer_ItemProp is used without New and reassigned between Adds, so it must be a
        ' structure. Each Add stores a separate copy.
        Dim lListItem As BExDeSer_ItemProp


        ''''Add the parameters of the base abstract class
        lTempList.AddRange(MyBase.GetAttributes)

        '''''Add only the additional parameters for the radio button class
        '-- Autofit
        lListItem.Name = "AUTOFIT"
        ' Flags are written as "X" or "", and SetAttributes treats anything but "X" as False.
        If pAutoFit Then
            lListItem.Value = "X"
        Else
            lListItem.Value = ""
        End If
        lTempList.Add(lListItem)

        '-- Radio Indicator
        lListItem.Name = "DISPLAY_STYLE"
        If pDisplayHorizontal Then
            lListItem.Value = "X"
        Else
            lListItem.Value = ""
        End If
        lTempList.Add(lListItem)

        '-- Dimension
        lListItem.Name = "DIMENSION"
        lListItem.Value = pDimension
        lTempList.Add(lListItem)

        '-- number of values
        lListItem.Name = "MAX_DISPLAY_VALUE"
        lListItem.Value = pNumberOfDisplayedValues.ToString
        lTempList.Add(lListItem)

        '-- READMODE
        lListItem.Name = "READ_MODE"
        ' These strings must match SetAttributes exactly. A read mode outside the three listed
        ' keeps the Value from the previous entry.
        If pReadMode = BExDimension.BExDimensionReadMode.Dimensiontable Then
            lListItem.Value = "Dimension table (D)"
        ElseIf pReadMode = BExDimension.BExDimensionReadMode.MasterDataTable Then
            lListItem.Value = "Masterdata table (M)"
        ElseIf pReadMode = BExDimension.BExDimensionReadMode.PostedValues Then
            lListItem.Value = "Posted values (Q)"
        End If
        lTempList.Add(lListItem)

        '-- Presentation
        lListItem.Name = "PRESENTATION"
        If pPresentation = BExDimension.BExDimensionPresentation.KEY Then
            lListItem.Value = "KEY"
        ElseIf pPresentation = BExDimension.BExDimensionPresentation.TEXT Then
            lListItem.Value = "TEXT"
        ElseIf pPresentation = BExDimension.BExDimensionPresentation.KEY_TEXT Then
            lListItem.Value = "KEY_TEXT"
        ElseIf pPresentation = BExDimension.BExDimensionPresentation.TEXT_KEY Then
            lListItem.Value = "TEXT_KEY"
        End If
        lTempList.Add(lListItem)

        '-- Texttype
        lListItem.Name = "TEXTTYPE"
        If pTextType = BExDimension.BExDimensionTextType.DEFAULT Then
            lListItem.Value = "DEFAULT"
        ElseIf pTextType = BExDimension.BExDimensionTextType.LONG Then
            lListItem.Value = "LONG"
        ElseIf pTextType = BExDimension.BExDimensionTextType.MIDDLE Then
            lListItem.Value = "MIDDLE"
        ElseIf pTextType = BExDimension.BExDimensionTextType.SHORT Then
            lListItem.Value = "SHORT"
        End If
        lTempList.Add(lListItem)
        ''''Return array
        GetAttributes = DirectCast(lTempList.ToArray(GetType(BExDeSer_ItemProp)), BExDeSer_ItemProp())

    End Function

    ''''<summary>
    ''''Set actual memberlist
    ''''</summary>
    ''''<remarks></remarks>
    Protected Overrides Sub OnNewResultSet()

        '''' Get Table from query
        If Not DataProvider Is Nothing Then

            Dim lDimension As BExDimension = DataProvider.Request.Dimensions(pDimension)
            If Not lDimension Is Nothing Then

                Try

                    ' On failure other than a lost connection, pTable keeps the previous member
                    ' list. A lost connection is passed up to the caller.
                    pTable = lDimension.GetMemberList(pTextType, pPresentation, pReadMode)

                Catch excp As BExApplication.BExConnectionLostException

                    Throw excp

                Catch excp As Exception

                    Call BExXMessage.RaiseXMessage(excp)

                End Try

            End If

        End If

    End Sub

    Protected Overrides Sub RenderClearOldRange()

        Dim i As Integer

        For i = 0 To pNames.Count - 1
            Try
                ' A button that can no longer be deleted, for example one already removed from the
                ' sheet, is only traced.
                Worksheet.OLEObjects(pNames.Item(i)).Delete()
            Catch excp As Runtime.InteropServices.COMException
                Trace.WriteLine("Failed to delete the radio button ")
            End Try
        Next

    End Sub
    '''<summary>
    '''Calls redraw method for the custom objects.
    '''</summary> 
    '''<param name="iForceRendering">Called to refresh or clear the existing screen </param>
    '''<remarks></remarks>
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)

        If DataProvider Is Nothing Then

            RenderClearOldRange()

            Return

        End If

        Dim lConditionList As IList = New ArrayList
        Dim lLoopindex As Integer
        Dim lRange As Object = Nothing

        Try

            If Not BExMenu.DesignMode Then

                ''''Ignore rendering attempt without a dimension

                If pDimension = "" Then Exit Sub

                '''Clear all the current rendering if dimension changes
                If pDimensionChanged Then

                    '''Delete teh current radio button collection
                    RenderClearOldRange()

                    pDimensionChanged = False

                End If

                ' Without a range the item removes itself from the application's item list instead
                ' of rendering.
                If Range Is Nothing Then

                    Application.Items.Delete(Name)
                    Exit Sub

                End If

                Dim lDimension As BExDimension = DataProvider.Request.Dimensions(pDimension)

                ''''Get the Hidden filter Values
                If Not lDimension Is Nothing Then

                    For Each lFilter As BExFilter In lDimension.Filters

                        lConditionList.Add(lFilter.Low)

                    Next

                End If
                ''''Merge styles
                MergeStyles(True)

                lLoopindex = 0
                lRange = Range
                Dim lName As String

                If Not pTable Is Nothing Then

                    ' Screen updating is turned off while the buttons are created and then set
                    ' back to its earlier value, not simply turned on.
                    Dim lCurrentScreenUpdating As Boolean = CBool(BExConnect.ExcelApplication.ScreenUpdating)
                    BExConnect.ExcelApplication.ScreenUpdating = False
                    Dim lCvObject As Object
                    Dim lCheck As BExDimension.CharacteristicValue
                    Dim lRowItem As Data.DataRow
                    Dim lcheckflag As Boolean
                    ''''Loop thru the results table
                    For Each lRowItem In pTable.Rows

                        lCvObject = lRowItem.Item(pDimension)

                        lName = lCvObject.CharacteristicValueinternal

                        ' A button starts selected when its unescaped internal value equals the
                        ' Low of any filter on the dimension.
                        If lConditionList.Contains(lName) Then

                            lcheckflag = True

                        Else

                            lcheckflag = False

                        End If

                        '-- create new name
                        If lName = "#" Then lName = "HASH"
                        ' The escaped name becomes the suffix of the OLE object name, so it may
                        ' hold only characters Excel accepts in a control name. OnButtonClick
                        ' reverses this mapping and both must stay in step. Example: "A/B C"
                        ' becomes "AFWDSLABWZYC". "#" is replaced only when it is the whole value.
                        lName = lName.Replace("\", "BCKSLA")
                        lName = lName.Replace("/", "FWDSLA")
                        lName = lName.Replace(" ", "WZY")

                        lCheck = lCvObject

                        '''Add radio button called add radio
                        Dim lRtn As Object = AddRadio(lCheck.toString, lLoopindex, lName, lcheckflag, lRange)

                        '''Insert the specific command button name to the click procedure
                        Call CallbackCode(lName)

                        ''''Check if maximumnumerbof values reached.Exit

                        If pNumberOfDisplayedValues = lLoopindex + 1 Then

                            lLoopindex = lLoopindex + 1
                            Exit For

                        End If

                        lLoopindex = lLoopindex + 1

                    Next

                    BExConnect.ExcelApplication.ScreenUpdating = lCurrentScreenUpdating

                End If

            End If

            ''''Adjust the top left if the cell was in the middle of the range 
            Call AdjustItemRange(lLoopindex + 3, lRange)
            ' Zero marks "no button placed yet" for the layout in AddRadio, so both must be reset
            ' before the next render.
            pPreviousLeft = 0
            pPreviousTop = 0

        Catch excp As Exception

            Call BExXMessage.RaiseXMessage(excp)

        End Try

        Return

    End Sub
    '''<summary>
    '''Accepts serialized properties of the radiobutton and set the respective values to properties objects
    '''</summary> 
    ''' <param name="iParameter"> Serialized property values for the radio button in the BExParameter object</param>
    '''<remarks></remarks>
    Protected Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
        Dim lTempDimension As String

        ' Every setting that alters which buttons exist or where they sit sets pDimensionChanged.
        ' RenderData then deletes the old buttons before drawing and clears the flag. The flag is
        ' never cleared here.
        If oRangeAddress <> iParameter("RANGE") Then

            pDimensionChanged = True

        Else

            pDimensionChanged = pDimensionChanged

        End If

        MyBase.SetAttributes(iParameter)

        '-- Autofit?
        If iParameter.Item("AUTOFIT") = "X" Then
            pAutoFit = True
        Else
            pAutoFit = False
        End If

        '-- Display_Style
        Dim lTemp1 As Boolean = pDisplayHorizontal
        If iParameter.Item("DISPLAY_STYLE") = "X" Then
            pDisplayHorizontal = True
        Else
            pDisplayHorizontal = False
        End If

        If lTemp1 <> pDisplayHorizontal Then

            pDimensionChanged = True

        Else

            pDimensionChanged = pDimensionChanged

        End If
        '-- Dimension
        lTempDimension = pDimension
        pDimension = iParameter.Item("DIMENSION")

        ''''Check for the change in dimension
        If lTempDimension <> pDimension Then
            pDimensionChanged = True
        Else

            pDimensionChanged = pDimensionChanged

        End If

        ''''-- Maximum value to display
        Dim lTemp2 As Integer = pNumberOfDisplayedValues
        If iParameter.Item("MAX_DISPLAY_VALUE") <> "" Then

            ' CInt throws for non-numeric text, and nothing here catches it. An empty value means
            ' a limit of 20.
            pNumberOfDisplayedValues = CInt(iParameter.Item("MAX_DISPLAY_VALUE"))

        Else

            pNumberOfDisplayedValues = 20

        End If

        ''''Check for the change in number of displayed values
        If lTemp2 <> pNumberOfDisplayedValues Then

            pDimensionChanged = True

        Else

            pDimensionChanged = pDimensionChanged

        End If

        '-- read mode
        Dim lTempDimensionReadMode As BExDimension.BExDimensionReadMode = pReadMode
        lTempDimension = iParameter.Item("READ_MODE")

        ' An unrecognised string leaves the previous read mode unchanged, and the same holds for
        ' presentation and text type below.
        If lTempDimension = "Posted values (Q)" Then
            pReadMode = BExDimension.BExDimensionReadMode.PostedValues
        ElseIf lTempDimension = "Masterdata table (M)" Then
            pReadMode = BExDimension.BExDimensionReadMode.MasterDataTable
        ElseIf lTempDimension = "Dimension table (D)" Then
            pReadMode = BExDimension.BExDimensionReadMode.Dimensiontable
        End If

        If lTempDimensionReadMode <> pReadMode Then

            pDimensionChanged = True

        Else

            pDimensionChanged = pDimensionChanged

        End If
        '-- display format
        Dim lTempDimensionPresentation As BExDimension.BExDimensionPresentation = pPresentation
        lTempDimension = iParameter.Item("PRESENTATION")

        If lTempDimension = "KEY" Then
            pPresentation = BExDimension.BExDimensionPresentation.KEY
        ElseIf lTempDimension = "TEXT" Then
            pPresentation = BExDimension.BExDimensionPresentation.TEXT
        ElseIf lTempDimension = "KEY_TEXT" Then
            pPresentation = BExDimension.BExDimensionPresentation.KEY_TEXT
        ElseIf lTempDimension = "TEXT_KEY" Then
            pPresentation = BExDimension.BExDimensionPresentation.TEXT_KEY
        End If
        If lTempDimensionPresentation <> pPresentation Then

            pDimensionChanged = True

        Else

            pDimensionChanged = pDimensionChanged

        End If

        '-- Text type
        Dim lTempDimensionTextType As BExDimension.BExDimensionTextType = pTextType
        lTempDimension = iParameter.Item("TEXTTYPE")

        If lTempDimension = "DEFAULT" Then
            pTextType = BExDimension.BExDimensionTextType.DEFAULT
        ElseIf lTempDimension = "LONG" Then
            pTextType = BExDimension.BExDimensionTextType.LONG
        ElseIf lTempDimension = "MIDDLE" Then
            pTextType = BExDimension.BExDimensionTextType.MIDDLE
        ElseIf lTempDimension = "SHORT" Then
            pTextType = BExDimension.BExDimensionTextType.SHORT
        End If

        If lTempDimensionTextType <> pTextType Then

            pDimensionChanged = True

        Else

            pDimensionChanged = pDimensionChanged

        End If

        If Not DataProvider Is Nothing Then

            '--- update 
            BExThreads.ProcessFrontendUpdate(Application, False)

        End If


    End Sub

    ''''<summary>
    ''''Pops up form designer menu on right click of the radio button
    ''''</summary>
    ''''<param name="iSheetName">Excel Sheet name</param>
    ''''<param name="iRangeAddress">Address of the range clicked</param>
    ''''<param name="cCancel">Cancel Event</param>
    ''''<remarks></remarks>
    Public Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick
        Dim lContextMenu As BexItemRadioContextMenu
        Dim lXloc As Integer
        Dim lYloc As Integer

        '-- right clicked in current item
        If BExExcelItem.IsSubSet(Range, Range(iSheetName, iRangeAddress)) Then

            '-- not on active cell, compute relative cell
            Dim lDxCelll As Integer = Range(iSheetName, iRangeAddress).Column - Range.Column + 1
            Dim lDyCell As Integer = Range(iSheetName, iRangeAddress).Row - Range.Row + 1

            '-- compute right click position for popup
            lXloc = Windows.Forms.Cursor.Position.X
            lYloc = Windows.Forms.Cursor.Position.Y

            '-- call context menu 
            lContextMenu = New BexItemRadioContextMenu(Me)
            If BExMenu.DesignMode Then

                lContextMenu.ShowDesignContextMenu(Range(iSheetName, iRangeAddress).Areas, lXloc, lYloc)

            End If

            '-- Until now, no Excel standard context menu support
            cCancel = True

        End If

    End Sub


End Class
