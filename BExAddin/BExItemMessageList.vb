' Shows the application's message list on a worksheet as one row per message, each with a status
' icon, the message text, a line number and a work-area value. RenderData drives the work: it
' clears the previous output, filters messages by the three display flags, passes each visible row
' to the RenderSomething, RenderText, RenderLine, RenderArbgb and RenderShape helpers, then
' records the drawn range so the next render can clear it. The display flags and autofit are saved
' through GetAttributes and restored through SetAttributes as "X" or empty values. pMessageDetail
' is filled during rendering and maps each written cell to its message.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication
Imports Microsoft.Office.Core

''' <summary>
''' Worksheet item for the message list; it re-renders when its message source raises DataChanged
''' and reacts to right-clicks inside its data area.
''' </summary>
<CLSCompliant(False)> Public Class BExItemMessageList
    Inherits BExExcelItem
    Private WithEvents pMessages As BExMessages
    ''' <summary>
    ''' Identifies one rendered cell by workbook, sheet and address; as a value type it is used as a
    ''' Hashtable key, so two details with equal fields find the same entry.
    ''' </summary>
    Friend Structure MessageDetail
        Friend WorkbookName As String
        Friend WorksheetName As String
        Friend RangeAddress As String
    End Structure

#Region " Constants "
    Private Const cIconInfoShapeType As String = "Info"
    Private Const cIconAbbruchShapeType As String = "Abbruch"
    Private Const cIconWarningShapeType As String = "Warnung"
    Private Const cIconErrorShapeType As String = "Error"
    Private Const cIconStatusShapeType As String = "Status"

#End Region

    Private pAutoFit As Boolean
    Private pDisplayWarnings As Boolean
    Private pDisplayInformation As Boolean
    Private pDisplaySuccess As Boolean
    ''' <summary>
    ''' Number of messages that passed the type filter in the last render, including those outside
    ''' the clip window; RecordCount reports it.
    ''' </summary>
    Private pDisplayMessagesCount As Integer
    ''' <summary>
    ''' Address of the area drawn by the last render; RenderClearOldRange clears it before anything
    ''' new is written.
    ''' </summary>
    Private pOldRangeAddress As String
    ''' <summary>
    ''' Maps MessageDetail keys to BExMessage values for every cell written in the current render.
    ''' </summary>
    Private pMessageDetail As IDictionary

    Public Overrides ReadOnly Property AutoFitEnabled() As Boolean
        Get
            Return pAutoFit
        End Get
    End Property

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessagesList)
        End Get
    End Property

    Friend ReadOnly Property DisplaySuccess() As Boolean
        Get
            Return pDisplaySuccess
        End Get
    End Property

    Friend ReadOnly Property DisplayInformation() As Boolean
        Get
            Return pDisplayInformation
        End Get
    End Property

    Friend ReadOnly Property DisplayWarnings() As Boolean
        Get
            Return pDisplayWarnings
        End Get
    End Property

    ''' <summary>
    ''' Six entries, a show and a hide option for each of the three filterable message types.
    ''' </summary>
    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Dim iList As ArrayList
            Dim iPossibleContextMenuEntries() As BExItemContextMenu.BExEntries
            iList = New ArrayList

            iList.Add(BExItemContextMenu.BExEntries.DisplaySuccess)
            iList.Add(BExItemContextMenu.BExEntries.DisplayInformation)
            iList.Add(BExItemContextMenu.BExEntries.DisplayWarnings)
            iList.Add(BExItemContextMenu.BExEntries.DoNotDisplaySuccess)
            iList.Add(BExItemContextMenu.BExEntries.DoNotDisplayInformation)
            iList.Add(BExItemContextMenu.BExEntries.DoNotDisplayWarnings)
            iPossibleContextMenuEntries = DirectCast(iList.ToArray(GetType(BExItemContextMenu.BExEntries)),  _
              BExItemContextMenu.BExEntries())
            Return iPossibleContextMenuEntries
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertiesForm() As System.Windows.Forms.Form
        Get
            Return New BExItemMessageListProperties(Me)
        End Get
    End Property

    ''' <summary>
    ''' Adds one front-end message of each of the types Bad, Info, Good and Warning, so each display
    ''' flag has a row to act on.
    ''' </summary>
    Private Sub AddMessages()
        Application.Messages.AddFrontEndMessage("eR1", "error 1", BExMessage.MessageType.Bad, "Err1", "", "", False, "", "", "", "")
        Application.Messages.AddFrontEndMessage("in1", "info 1", BExMessage.MessageType.Info, "info1", "", "", False, "", "", "", "")
        Application.Messages.AddFrontEndMessage("su1", "sucess 1", BExMessage.MessageType.Good, "succ1", "", "", False, "", "", "", "")
        Application.Messages.AddFrontEndMessage("wa1", "warning 1", BExMessage.MessageType.Warning, "wa1", "", "", False, "", "", "", "")
    End Sub

    ''' <summary>
    ''' Makes the item's own range follow the area the clip area actually displayed.
    ''' </summary>
    Private Sub AdjustItemRange()
        RangeAddress = oClipArea.DisplayRange().Address
    End Sub


    ''' <summary>
    ''' Autofits every column of the sheet, not only the list's; errors are reported through
    ''' RaiseXMessage so they never propagate back into the event source.
    ''' </summary>
    Private Sub AutoFit() Handles oBExApplication.AutoFit
        Try
            If pAutoFit Then
                Worksheet.Columns.AutoFit()
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Icon and text, line number and work-area value share three columns; the item reports four.
    ''' </summary>
    Friend Overrides Function ColumnCount() As Integer
        ColumnCount = 4
    End Function

    Public Sub New()
        MyBase.New()
        oClipArea = New BExClipArea(Me)
        pMessageDetail = New Hashtable
    End Sub

    ''' <summary>
    ''' The right-click handler is attached here and removed in Delete; both must stay paired so a
    ''' deleted list no longer intercepts clicks.
    ''' </summary>
    Protected Overrides Sub [Create](ByVal iParameter As api.BExParameter)
        MyBase.Create(iParameter)
        AddHandler oBExApplication.SheetBeforeRightClick, AddressOf Sheet_BeforeRightClick
    End Sub

    ''' <summary>
    ''' Makes all six filter entries from PossibleContextMenuEntries always visible.
    ''' </summary>
    Protected Overrides Sub CreateStandardContextMenu()
        Me(BExItemContextMenu.BExEntries.DisplayWarnings) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.DisplaySuccess) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.DisplayInformation) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.DoNotDisplayWarnings) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.DoNotDisplaySuccess) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.DoNotDisplayInformation) = BExItemContextMenu.BExVisibility.Always
    End Sub

    Protected Overrides Sub Delete()
        Trace.WriteLine("MessageList " & Me.Name & " Deleted")
        Trace.Flush()
        RemoveHandler oBExApplication.SheetBeforeRightClick, AddressOf Sheet_BeforeRightClick
        MyBase.Delete()
    End Sub

    ''' <summary>
    ''' Writes each flag as "X" when set and an empty value otherwise; the names must match those
    ''' read in SetAttributes, or a flag is lost on reload.
    ''' </summary>
    Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()
        Dim iList As ArrayList
        Dim iProp As BExDeSer_ItemProp

        iList = New ArrayList
        iList.AddRange(MyBase.GetAttributes())
        oClipArea.GetAttributes(iList)
        iProp.Name = "AUTOFIT"
        If pAutoFit Then
            iProp.Value = "X"
        Else
            iProp.Value = ""
        End If
        iList.Add(iProp)
        iProp.Name = "DISPLAYWARNINGS"
        If pDisplayWarnings Then
            iProp.Value = "X"
        Else
            iProp.Value = ""
        End If
        iList.Add(iProp)
        iProp.Name = "DISPLAYINFORMATION"
        If pDisplayInformation Then
            iProp.Value = "X"
        Else
            iProp.Value = ""
        End If
        iList.Add(iProp)
        iProp.Name = "DISPLAYSUCCESS"
        If pDisplaySuccess Then
            iProp.Value = "X"
        Else
            iProp.Value = ""
        End If
        iList.Add(iProp)

        Return DirectCast(iList.ToArray(GetType(BExDeSer_ItemProp)), BExDeSer_ItemProp())
    End Function


    ''' <summary>
    ''' Returns the cell where a row's icon goes; the range starts and ends in the item's first
    ''' column, so it is one cell. With Y1 &gt; 0, rows are shifted up by Y1 so the first visible
    ''' message lands on the item's first row.
    ''' </summary>
    Private Function GetRangeForIcons(ByVal iCounter As Integer, ByVal iRangePoint As Point) As Object
        'CR 3614 Start
        If oClipArea.Y1 <= 0 Then
            Return Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X), Worksheet.Cells(iRangePoint.Y + iCounter, Range.column))
        Else
            Return Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X), Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, Range.column))
        End If
        'CR 3614 End
    End Function


    ''' <summary>
    ''' Busy, Delete and any unlisted type all share the busy image.
    ''' </summary>
    Private Function GetShapeID(ByVal iMessageType As BExMessage.MessageType) As String
        Select Case iMessageType
            Case BExMessage.MessageType.Busy
                Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessageBusy)
            Case BExMessage.MessageType.Bad
                Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessageBad)
            Case BExMessage.MessageType.Info
                Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessageInfo)
            Case BExMessage.MessageType.Warning
                Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessageInfo)
            Case BExMessage.MessageType.Good
                Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessageGood)
            Case BExMessage.MessageType.Delete
                Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessageBusy)
            Case Else
                Return BExSharedImageList.FileName(BExSharedImageList.BExImage.MessageBusy)
        End Select
    End Function

    ''' <summary>
    ''' Resolves the address saved by the last render on the current worksheet.
    ''' </summary>
    Protected ReadOnly Property OldDataRange() As Object
        Get
            Return Me.Range(Worksheet.Name, pOldRangeAddress)
        End Get
    End Property

    ''' <summary>
    ''' Any change in the message source redraws the whole list.
    ''' </summary>
    Private Sub OnDataChanged() Handles pMessages.DataChanged
        RenderData()
    End Sub


    ''' <summary>
    ''' Returns the path of an HTML file holding the message's long text, or "" when there is none.
    ''' The path combines temp folder, work area, text number and connection language, so an
    ''' existing file is reused without fetching again. A file is written only when the long text is
    ''' non-empty and differs from the short text. If writing fails, the partial file is deleted and
    ''' the rethrown error reaches the outer catch, which returns "".
    ''' </summary>
    Private Function PrepareHTML(ByVal iMessage As BExMessage) As String
        Dim ioStream As IO.FileStream
        Dim iFilePath As String
        Dim iLongText As String
        Dim iFormatValues() As String = Nothing
        iFilePath = BExConnect.Temp & "\" & iMessage.Arbgb & "_" & iMessage.TextNR & "_" & CommunicationFactory.SAPConnection.BWLanguage & ".html"
        Try
            If Not IO.File.Exists(iFilePath) Then
                If Not iMessage.Arbgb = "" Then
                    iLongText = BExTextPool.BWMessageLongText(iMessage.Arbgb, iMessage.TextNR, iMessage.Text, New String() {iMessage.MSGV1, iMessage.MSGV2, iMessage.MSGV3, iMessage.MSGV4})
                End If
                If Not iLongText = "" AndAlso Not iLongText = iMessage.Text Then
                    iLongText = iLongText & " "
                    ioStream = IO.File.Create(iFilePath)
                    Try
                        ' StringToBytes yields one byte per character, so the string length is the
                        ' byte count.
                        ioStream.Write(StringToBytes(iLongText), 0, iLongText.Length)
                        ioStream.Close()
                    Catch wex As IO.IOException
                        Try
                            ioStream.Close()
                        Finally
                            IO.File.Delete(iFilePath)
                        End Try
                        Throw
                    End Try
                Else
                    iFilePath = ""
                End If
            End If
        Catch ex As IO.IOException
            iFilePath = ""
        End Try
        Return iFilePath
    End Function

    ''' <summary>
    ''' Counts filtered messages, not only those inside the clip window.
    ''' </summary>
    Friend Overrides Function RecordCount() As Integer
        RecordCount = pDisplayMessagesCount
    End Function

    ''' <summary>
    ''' Writes the message's work-area value into the third column of the row and registers that
    ''' cell in pMessageDetail.
    ''' </summary>
    Private Sub RenderArbgb(ByVal iCounter As Integer, ByVal iMessage As BExMessage, ByVal iRangePoint As Point)
        Dim iRange As System.Object
        'CR 3614 Start
        If oClipArea.Y1 <= 0 Then
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X + 2), Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X + 2))
        Else
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X + 2), Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X + 2))
        End If
        'CR 3614 End
        BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, iRange.Address, "SAPBEXfilterItem")
        iRange.Value = iMessage.Arbgb
        SetAddress(iRange.address, iMessage)
    End Sub
    ''' <summary>
    ''' Removes everything the previous render left: the cells at pOldRangeAddress, every icon shape
    ''' (hidden, unhooked from OnIconClick and freed) and the cells the workbook name points to. COM
    ''' and null errors are only traced, so a deleted sheet or range does not stop the new render.
    ''' </summary>
    Protected Overrides Sub RenderClearOldRange()
        Dim iExcelName As String
        Try
            If Not pOldRangeAddress Is Nothing Then
                OldDataRange.Clear()
            End If
        Catch nex As NullReferenceException
            Trace.WriteLine("BExItemMessageList.RenderClearOldRange 01: " & nex.Message)
        Catch cex As Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemMessageList.RenderClearOldRange 02: " & cex.Message)
        End Try
        If Not oShapeList Is Nothing Then
            For Each iShp As BExShape In oShapeList
                iShp.Visible = MsoTriState.msoFalse
                RemoveHandler iShp.Clicked, AddressOf OnIconClick
                iShp.Free()
            Next
            oShapeList.Clear()
        End If
        'CR 5088 Start
        Try
            If ExcelName <> "" Then
                iExcelName = CStr(Application.GetExcelValueForName(ExcelName))
                If Not iExcelName Is Nothing Then
                    ' Keeps only the address after the last "!"; for Sheet1!$B$2:$E$6 that is
                    ' $B$2:$E$6, and without "!" the whole string is kept.
                    iExcelName = iExcelName.Substring(iExcelName.LastIndexOf("!") + 1)
                    Me.Range(Worksheet.Name, iExcelName).Clear()
                End If
            End If
        Catch COMExcpt As Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " & COMExcpt.Message)
        End Try
        'CR 5088 End
    End Sub
    ''' <summary>
    ''' Writes the message's line number into the second column of the row and registers that cell.
    ''' </summary>
    Private Sub RenderLine(ByVal iCounter As Integer, ByVal iMessage As BExMessage, ByVal iRangePoint As Point)
        Dim iRange As System.Object
        'CR 3614 Start
        If oClipArea.Y1 <= 0 Then
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X + 1), Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X + 1))
        Else
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X + 1), Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X + 1))
        End If
        'CR 3614 End
        BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, iRange.Address, "SAPBEXfilterItem")
        iRange.Value = iMessage.Zeile
        SetAddress(iRange.address, iMessage)
    End Sub

    ''' <summary>
    ''' Clearing comes first, so old cells and icons disappear even when the range was deleted or
    ''' design mode stops the render.
    ''' </summary>
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        Dim iCound As Integer
        Dim iMessage As BExMessage
        Dim iRangePoint As Point

        Try
            Trace.WriteLine("BexMessageList.RenderData :" & Me.Name)

            'clear old content
            RenderClearOldRange()

            If Me.Range Is Nothing Then
                'Someone has deleted the range in Excel
                Application.Items.Delete(Me.Name)
                Return
            End If

            'Don't render in DesignMode
            If BExMenu.DesignMode Then
                Return
            End If

            MergeStyles(True)

            ' Cleared once per render, so the table holds the cells of all rows rendered now.
            pMessageDetail.Clear()
            ' Set Area for display
            iCound = -1
            'Now Render the data
            If Application.Messages.Count > 0 Then
                iRangePoint = New Point(Range.Column, Range.Row)
                For Each iMessage In Application.Messages
                    'Take away the message if it is not wanted
                    If (pDisplayWarnings = False And iMessage.MsgTy = BExMessage.MessageType.Warning) Or _
                      (pDisplaySuccess = False And iMessage.MsgTy = BExMessage.MessageType.Good) Or _
                      (pDisplayInformation = False And iMessage.MsgTy = BExMessage.MessageType.Info) Then
                    Else
                        iCound += 1

                        If ((iCound >= (oClipArea.Y1)) And _
                           (iCound < (oClipArea.Y2))) Then

                            RenderSomething(iCound, iMessage, iRangePoint)
                            RenderText(iCound, iMessage, iRangePoint)
                            RenderLine(iCound, iMessage, iRangePoint)
                            RenderArbgb(iCound, iMessage, iRangePoint)
                            RenderShape(iCound, iMessage, iRangePoint)
                        End If
                    End If
                Next
                oClipArea.Render()
            End If

            ' With no messages iCound stays -1, so the count becomes 0.
            pDisplayMessagesCount = iCound + 1

            ' Saved before the item range is adjusted, so the next render clears exactly what this
            ' one drew.
            pOldRangeAddress = oClipArea.DisplayRange().Address
            AdjustItemRange()
            Try
                If Not ExcelName = "" Then
                    ' Keeps the workbook name pointing at the displayed area, in the form
                    ' ='Sheet'!$B$2:$E$6.
                    Application.SetNameAddress(ExcelName, "='" & Worksheet.Name.Replace("'", "''") & "'!" & RangeAddress)
                End If
            Catch nex As NullReferenceException
                Trace.WriteLine("BExItemMessageList.Renderdata 01: " & nex.Message)
            Catch cex As Runtime.InteropServices.COMException
                Trace.WriteLine("BExItemMessageList.Renderdata 02: " & cex.Message)
            End Try
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Styles the first column of the row at Range.Row + iCounter + Y1 within the clip area's left
    ''' column.
    ''' </summary>
    Private Sub RenderNoMessages(ByVal iCounter As Integer)
        Dim iRange As System.Object

        iRange = Worksheet.Range(Worksheet.Cells(Range.Row + iCounter + oClipArea.Y1, oClipArea.X1 + Range.column), Worksheet.Cells(Range.Row + iCounter + oClipArea.Y1, oClipArea.X1 + Range.column))
        BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, iRange.address, "SAPBEXfilterItem")
        iRange = Worksheet.Range(Worksheet.Cells(Range.Row + iCounter + oClipArea.Y1, oClipArea.X1 + Range.column + 2), Worksheet.Cells(Range.Row + iCounter + oClipArea.Y1, oClipArea.X1 + Range.column + 2))
    End Sub

    ''' <summary>
    ''' Creates a new icon shape for the row and adds it to oShapeList, so RenderClearOldRange can
    ''' hide and free it on the next render.
    ''' </summary>
    Private Sub RenderShape(ByVal iCounter As Integer, ByVal iMessage As BExMessage, ByVal iRangePoint As Point)
        Dim iStatusLine As System.Object
        Dim iShp As BExShape
        Dim iShapeID As String

        iStatusLine = GetRangeForIcons(iCounter, iRangePoint)

        iShapeID = GetShapeID(iMessage.MsgTy)


        iShp = BExShape.CreateShapeFromFile("ERR", Worksheet, iShapeID, Me, "", "", "", True, BExShape.BExShapePlacement.Move)


        oShapeList.Add(iShp)

        iShp.Left = CLng(iStatusLine.Left) + 2 'Left Offset fitting the other icons
        iShp.Top = CLng(iStatusLine.Top) + 2 'Top  Offset fitting the other icons
        iShp.Visible = MsoTriState.msoTrue
    End Sub
    ''' <summary>
    ''' Styles the row's first cell and registers it; RenderText then writes the text into that same
    ''' cell.
    ''' </summary>
    Private Sub RenderSomething(ByVal iCounter As Integer, ByVal iMessage As BExMessage, ByVal iRangePoint As Point)
        Dim iRange As System.Object
        'CR 3614 Start
        If oClipArea.Y1 <= 0 Then
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X), Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X))
        Else
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X), Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X))
        End If
        'CR 3614 End
        BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, iRange.Address, "SAPBEXchaText")
        SetAddress(iRange.address, iMessage)
    End Sub

    ''' <summary>
    ''' Writes the message text into the row's first cell and, when a long-text file exists, links
    ''' the cell to it with the short text as screen tip.
    ''' </summary>
    Private Sub RenderText(ByVal iCounter As Integer, ByVal iMessage As BExMessage, ByVal iRangePoint As Point)
        Dim iHtmlFile As String = ""
        Dim iRange As System.Object
        Dim iText As String
        Dim iDelim As Char


        'CR 3614 Start
        If oClipArea.Y1 <= 0 Then
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X), Worksheet.Cells(iRangePoint.Y + iCounter, iRangePoint.X))
        Else
            iRange = Worksheet.Range(Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X), Worksheet.Cells(iRangePoint.Y + iCounter - oClipArea.Y1, iRangePoint.X))
        End If
        'CR 3614 End
        iRange.Style = "SAPBEXfilterItem"

        iDelim = ControlChars.Lf
        ' Turns the literal two-character sequence \n in message text into a real line feed inside
        ' the cell.
        iText = iMessage.Text.Replace("\n", iDelim.ToString())
        ' The text shares its cell with the icon that RenderShape places 2 points in from the
        ' cell's corner.
        iRange.Value = "   " & iText
        If Not iMessage.Arbgb Is Nothing AndAlso Not iMessage.TextNR Is Nothing Then
            iHtmlFile = PrepareHTML(iMessage)
        End If
        If Not iHtmlFile = "" Then
            Worksheet.Hyperlinks.Add(Anchor:=iRange, Address:=iHtmlFile, ScreenTip:=iMessage.Text)
        End If
    End Sub
    ''' <summary>
    ''' Hashtable.Add throws on a duplicate key, so each cell may be registered only once per
    ''' render; the three helpers that call this write three different columns.
    ''' </summary>
    Private Sub SetAddress(ByVal lAddress As String, ByVal lMessage As BExMessage)
        Dim iMessageDetail As MessageDetail
        iMessageDetail.WorkbookName = Application.Workbook.Name
        iMessageDetail.WorksheetName = Worksheet.Name
        iMessageDetail.RangeAddress = lAddress
        pMessageDetail.Add(iMessageDetail, lMessage)
    End Sub

    ''' <summary>
    ''' Any value other than "X", including a missing one, turns the flag off.
    ''' </summary>
    Protected Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
        MyBase.SetAttributes(iParameter)
        If iParameter.Item("AUTOFIT", 0) = "X" Then
            pAutoFit = True
        Else
            pAutoFit = False
        End If
        If iParameter.Item("DISPLAYWARNINGS", 0) = "X" Then
            pDisplayWarnings = True
        Else
            pDisplayWarnings = False
        End If
        If iParameter.Item("DISPLAYSUCCESS", 0) = "X" Then
            pDisplaySuccess = True
        Else
            pDisplaySuccess = False
        End If
        If iParameter.Item("DISPLAYINFORMATION", 0) = "X" Then
            pDisplayInformation = True
        Else
            pDisplayInformation = False
        End If
        oClipArea.SetAttributes(iParameter)
    End Sub

    ''' <summary>
    ''' Only Good, Info and Warning can be hidden, matching the filter in RenderData; other types
    ''' are ignored. The list is not redrawn here.
    ''' </summary>
    Friend Sub SetDisplayDetail(ByVal iMessageType As BExMessage.MessageType, ByVal iDisplay As Boolean)
        Select Case iMessageType
            Case BExMessage.MessageType.Good
                pDisplaySuccess = iDisplay
            Case BExMessage.MessageType.Info
                pDisplayInformation = iDisplay
            Case BExMessage.MessageType.Warning
                pDisplayWarnings = iDisplay
        End Select
    End Sub

    ''' <summary>
    ''' Clicks inside the data area always cancel the default menu; when a background task is busy
    ''' nothing is shown, and the design menu appears only in design mode.
    ''' </summary>
    Private Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef eCancel As Boolean)
        If BExExcelItem.IsSubSet(oClipArea.DataRange, Me.Range(iSheetName, iRangeAddress)) Then
            eCancel = True
            If BExThreads.IsBusy(False) Then Return

            Dim xPosition As Integer
            Dim yPosition As Integer
            Dim iContextMenu As BExItemMessageListContextMenu

            xPosition = System.Windows.Forms.Cursor.Position.X
            yPosition = System.Windows.Forms.Cursor.Position.Y
            iContextMenu = New BExItemMessageListContextMenu(Me)
            If BExMenu.DesignMode Then
                iContextMenu.ShowDesignContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, xPosition, yPosition)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one byte per character from Asc, growing the array per character, so its length
    ''' equals Len(iString).
    ''' </summary>
    Private Function StringToBytes(ByVal iString As String) As Byte()
        Dim iBytes() As Byte = Nothing

        For i As Integer = 0 To Len(iString) - 1
            ReDim Preserve iBytes(i)
            iBytes(i) = Asc(Mid(iString, i + 1, 1))
        Next
        Return iBytes
    End Function

#Region " Base Objects "

    ''' <summary>
    ''' Leaving runtime mode discards the front-end messages, so design mode starts from an empty
    ''' list.
    ''' </summary>
    Private Sub SwitchToDesignMode() Handles oBExApplication.SwitchToDesignMode
        MyBase.SwitchToDesignMode()
        If Application Is Nothing Then Return

        If Not Application.Messages Is Nothing Then
            Application.Messages.ClearFEMessages()
        End If
    End Sub

    Private Sub OnDispose()
        MyBase.OnDispose()

    End Sub

#End Region

End Class
