' Handles jumps to report receivers, opening queries, saving the workbook to the server,
' design-mode window hooks and a few Excel value conversions for this partial class. Jump sends
' query receivers to OpenQuery, which builds a parameter set and passes it to a background
' executor running OpenQueryThreaded; other receivers end in StartWebPage. DoWorkbookSaving saves
' to a temporary file, reads it back through GetBytesFromFile and sends the bytes and the data
' providers' ids over RFC. Instance state such as pThemeApplied, pSelectedItem, pWindowList and
' psDefaultWorkbook is reset or refilled by the event handlers here.
Option Explicit On 

Imports dramevel.bi.et.analyzer.api
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.common
Imports common = dramevel.bi.et.common


Imports SAP.Connector
Imports SAP.Connector.Exceptions

Imports dramevel.bi.et.Communication

Imports System.Drawing.Drawing2D

Partial Public Class BExExcelApplication
    Inherits analyzer.api.BExApplication

#Region "Workbook save handling"

#End Region

    ''' <summary>
    ''' Query receivers open the target query with the RRI variable name and value; any other
    ''' receiver uses its URL first and falls back to a BEx web template URL when only TEMPLATE_ID
    ''' is set. With neither set, nothing happens.
    ''' </summary>
    Public Overrides Sub Jump(iReceiver As BExReciever, iReceiverContext As BExDeSer_RriContext)
        Dim objDesc As New BExOpenSaveServices.OSObjectInformation()
        Select Case iReceiver.Type
            Case BExReciever.BExType.RECR_BW_QUERY
                objDesc.ObjTechName = iReceiverContext.COMPID
                objDesc.ObjType = common.BExObjects.BExObjectType.QUERY
                OpenQuery(objDesc, iReceiverContext.PARAM_NAME, iReceiverContext.PARAM_VALUE)

            Case Else
                If iReceiverContext.URL <> "" Then
                    StartWebPage(iReceiverContext.URL)
                ElseIf iReceiverContext.TEMPLATE_ID <> "" Then
                    ' Each value is escaped with EscapeDataString, so characters such as "&" or
                    ' "=" in a template id or variable value cannot split the query string.
                    Dim cUrl As String = CommunicationFactory.SAPConnection.HttpsPrefix & "/SAP/BW/BEX?TEMPLATE_ID=" + System.Uri.EscapeDataString(iReceiverContext.TEMPLATE_ID)
                    If iReceiverContext.PARAM_NAME <> "" Then
                        cUrl = cUrl + "&" + "VAR_NAME" & "=" & System.Uri.EscapeDataString(iReceiverContext.PARAM_NAME) & "&" + _
                            "VAR_VALUE" & "=" & System.Uri.EscapeDataString(iReceiverContext.PARAM_VALUE)
                    End If
                    StartWebPage(cUrl)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Only absolute http or https addresses are passed to Process.Start, which opens them with the
    ''' registered handler. Anything else, such as a file path or a relative address, is only
    ''' traced.
    ''' </summary>
    Private Shared Sub StartWebPage(ByVal iUrl As String)
        Dim lUri As System.Uri = Nothing
        If System.Uri.TryCreate(iUrl, System.UriKind.Absolute, lUri) AndAlso _
            (lUri.Scheme = System.Uri.UriSchemeHttp OrElse lUri.Scheme = System.Uri.UriSchemeHttps) Then
            Diagnostics.Process.Start(iUrl)
        Else
            Trace.WriteLine("BExExcelApplication.Jump: jump target is not a web address")
        End If
    End Sub

    ''' <summary>
    ''' Logs on first and returns silently if no connection results. An empty technical name means
    ''' the user picks the object in a dialog instead.
    ''' </summary>
    Friend Shared Sub OpenQuery(ByVal iObjectDescription As BExOpenSaveServices.OSObjectInformation, Optional ByVal iRRIVariableName As String = "", Optional ByVal iRRIVariableValue As String = "")
        BExConnect.Logon()
        If Not CommunicationFactory.Connected Then
            Trace.WriteLine("BExExcelApplication.OpenQuery: Not Connected")
            Return
        End If

        Dim objDesc As BExOpenSaveServices.OSObjectInformation

        Dim param As api.BExParameter = New api.BExParameter()

        If iObjectDescription.ObjTechName = "" Then
            ' Cursor 2 and -4143 are Excel's wait and default cursors, shown while the selection
            ' dialog is open.
            BExConnect.ExcelApplication.Cursor = 2
            Dim lOpenResult As BExOpenSaveServices.OSOpenResult = BExHelpWindows.OpenQuery(True)
            BExConnect.ExcelApplication.Cursor = -4143
            If lOpenResult Is Nothing Then Return
            objDesc = lOpenResult.SelectedObjectInfo

            ' Only objects picked in the dialog are recorded in the user settings; objects passed
            ' in by a caller are not.
            BExUserSettings.AddObject(objDesc)
        Else
            objDesc = iObjectDescription
        End If

        Select Case objDesc.ObjType
            Case BExObjects.BExObjectType.QUERY
                param.Add("QUERY", objDesc.ObjTechName)
                param.Add("INFOCUBE", objDesc.AttributeKey)
                param.Add("GENUNIID", objDesc.ObjKey)
            Case BExObjects.BExObjectType.VIEW
                param.Add("VIEWNM", objDesc.ObjTechName)
            Case BExObjects.BExObjectType.QUERYVIEW
                ' A query view is sent as a query whose name carries a leading "!", with the view
                ' name also given as INFOCUBE.
                param.Add("QUERY", "!" + objDesc.ObjTechName)
                param.Add("INFOCUBE", objDesc.ObjTechName)
            Case Else
                BExXMessage.RaiseXMessage(New Exception("Invalid Object to open: " & objDesc.ObjType.ToString))

        End Select

        ' Add the variable names and values.
        param.Add("RRI_VARIABLE_NAME", iRRIVariableName)
        param.Add("RRI_VARIABLE_VALUE", iRRIVariableValue)
        param.Add("DISPLAY_QUERY_DESCRIPTION", objDesc.ObjText)

        ' The open itself runs through BExThreads with the collected parameters. Empty RRI values
        ' are still added, so OpenQueryThreaded always finds both keys.
        BExThreads.Execute(New BExThreads.ProcessParameterSubExecuter(AddressOf OpenQueryThreaded, param))

    End Sub

    ''' <summary>
    ''' A COM failure while persisting is traced and does not stop disposal. pServerSave is set only
    ''' when persisting succeeds.
    ''' </summary>
    Protected Overrides Sub OnDispose()
        Try
            PersistApplication()
            pServerSave = True
        Catch ex As Runtime.InteropServices.COMException
            Trace.WriteLine("BExExcelApplication.OnDispose01: " & ex.Message)
        End Try

        MyBase.OnDispose()

        ' Detaching these handlers stops the shared event sources from calling back into a
        ' disposed instance.
        RemoveHandler CommunicationFactory.MainConnectionChanged, AddressOf MainConnectionChanged
        RemoveHandler BExTools.QueryDefinitionChanged, AddressOf QueryDefChanged
        RemoveHandler BExConnect.Connect.BeforeSave, AddressOf RaiseWorkbookBeforeSave

        If pDragAndDropProcessor IsNot Nothing Then pDragAndDropProcessor.Dispose()
        pDragAndDropProcessor = Nothing
    End Sub
    Protected Overrides Sub OnThemeChanged()
        ' Marks the theme as not applied so later code treats it as still pending.
        pThemeApplied = False
    End Sub

    Private Sub HookWMQForDesignMode()
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'gets the windowprocedures for all windows that a query is attached to
        'The Window procedures are setted to the design mode window procedure
        'This hook is perpetual since is executed in design mode
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        pWindowList = New Hashtable()
        ' Drag-and-drop handling is unhooked before the design-mode window procedures take over
        ' the same windows.
        pDragAndDropProcessor.Unhook()

        Dim lProcedureTuple As WindowProcedureTuple
        Dim lHandle As Integer
        ' Without the window library (user32) no window is subclassed: design mode works without
        ' its right-click on items; the failure is traced.
        Try
        For Each lHandle In SubWindowHandleList
            ' The Contains check makes each handle subclassed once, even if SubWindowHandleList
            ' repeats it.
            If Not pWindowList.Contains(lHandle) Then
                lProcedureTuple.Handle = lHandle
                lProcedureTuple.CurrentProcedure = AddressOf WindowProcedureDesignMode
                ' The old window procedure is kept in the tuple so it can be
                ' restored later. Storing the delegate in pWindowList keeps it referenced for as
                ' long as the native window may call it.
                lProcedureTuple.OriginalProcedure = BExWinAPI.SetWindowLong(lHandle, BExWinAPI.cGWL_WNDPROC, lProcedureTuple.CurrentProcedure)
                pWindowList.Add(lHandle, lProcedureTuple)
            End If
        Next
        Catch ex As TypeLoadException
            Trace.WriteLine("BExExcelApplication.HookWMQForDesignMode: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The first item whose shape lies over the range is taken. A right click on an item only
    ''' selects it; the right-click event is raised on a later right click over the item that is
    ''' already selected.
    ''' </summary>
    Private Sub DesignModeRightClick(ByVal iRange As Object)
        Dim lCancel As Boolean
        Dim lFound As Boolean
        Dim lItem As BExExcelItem = Nothing

        For Each lItem In Items
            lFound = lItem.ShapeOverRange(iRange)
            If lFound Then Exit For
        Next

        If lFound Then
            If pSelectedItem Is lItem Then
                ' Rotation is reset to 0 on the selected item's design shape before the event is
                ' raised.
                pSelectedItem.DesignShape.Control.Rotation = 0
                RaiseBeforeRightClick(WorkbookName, iRange.parent.name, iRange.Address, lCancel)
            End If
            pSelectedItem = lItem
        Else
            pSelectedItem = Nothing
        End If
    End Sub

    Protected Overloads Overrides Sub MainConnectionChanged(ByVal iEventArgs As BExCommunicationEventArgs)
        MyBase.MainConnectionChanged(iEventArgs)
        pThemeApplied = False

        ' On disconnect the default workbook is cleared to an empty technical name with "[]" as
        ' its text.
        If CommunicationFactory.Connected Then
            psDefaultWorkbook.ObjTechName = CommunicationFactory.SAPConnection.DefaultWorkbook
            psDefaultWorkbook.ObjText = CommunicationFactory.SAPConnection.DefaultWorkbookTitle
        Else
            psDefaultWorkbook.ObjTechName = ""
            psDefaultWorkbook.ObjText = "[]"
        End If
    End Sub

    ''' <summary>
    ''' An empty title returns Nothing, which is False for a Boolean, so nothing is saved. An empty
    ''' id gets a new 25-character GUID that becomes the server workbook id.
    ''' </summary>
    Private Function DoWorkbookSaving(ByVal iWorkbookId As String, ByVal iWorkbookText As String) As Boolean
        Try
            If iWorkbookText = "" Then Return Nothing

            If iWorkbookId = "" Then
                iWorkbookId = BExGUID.GetGuid25
            End If

            Dim cFileName As String = Environment.GetEnvironmentVariable("TEMP") & "\" & iWorkbookId & ".xls"
            ' An older temporary file with the same id is deleted first so SaveAs does not meet an
            ' existing file.
            If System.IO.File.Exists(cFileName) Then IO.File.Delete(cFileName)

            ' suppress screen update during the saveas action
            BExConnect.ExcelApplication.ScreenUpdating = False


            Dim lWorkbook As Object = Workbook

            Dim iLoop As Integer
            ' Excel window collections are 1-based. The windows are hidden during SaveAs and shown
            ' again afterwards.
            For iLoop = 1 To lWorkbook.windows.count
                Trace.WriteLine("BExExcelApplication - DoworkbookSaving ---- Windows visible is set to false ")
                lWorkbook.windows(iLoop).Visible = False
            Next

            AddHeuristicName(iWorkbookId & ".xls")
            Workbook.SaveAs(Filename:=cFileName)

            For iLoop = 1 To lWorkbook.windows.count
                Trace.WriteLine("BExExcelApplication - DoworkbookSaving ---- Windows visible is set to true ")
                lWorkbook.windows(iLoop).Visible = True
            Next

            BExConnect.ExcelApplication.ScreenUpdating = True


            Dim lFileContent As Byte() = GetBytesFromFile(cFileName)

            Dim param As api.BExParameter = New api.BExParameter


            Dim i As Integer = 0
            ' Only providers with a GenUniId are sent, numbered without gaps. For example, ids
            ' "A", "" and "B" are sent as GENUNIID 0 = "A" and 1 = "B".
            For Each lProvider As BExDataProvider In DataProviders
                If lProvider.GenUniId <> "" Then
                    param.Add("GENUNIID", i, lProvider.GenUniId)
                    i += 1
                End If
            Next

            Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.SaveMode


            param.Add("APPLICATION", "SAVE_NEW_WORKBOOK")
            param.Add("WORKBOOK_ID", iWorkbookId)
            param.Add("WORKBOOK_TITLE", iWorkbookText)
            param.Add("SYSTEM_ID", CommunicationFactory.SAPConnection.BWSystem)
            param.Add("WORKBOOK_NAME", Name)

            Dim lErrortext As String = ""
            Dim lMessages As RSR_XLS_RFC.BICS_PROV_T_MESSAGE
            ' The RFC call sends the parameter string and file bytes; the returned error text and
            ' messages are not inspected here.
            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(param.ToString, lErrortext, lFileContent, lMessages)

            ' After the upload the workbook counts as loaded from the server under the new id, and
            ' the active workbook's first window shows the title.
            pLoadedFromServer = True
            pWorkbookID = iWorkbookId

            BExConnect.ExcelApplication.ActiveWorkbook.windows(1).caption = iWorkbookText

            Return True

        Catch rfcEx As RfcException
            Throw rfcEx
        Catch ex As Exception
            BExConnect.ExcelApplication.ScreenUpdating = True
            For Each lWindow As Object In Workbook.Windows
                lWindow.Visible = True
            Next
            BExXMessage.RaiseXMessage(ex)
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reads a uniquely named copy of the file into memory and deletes the copy afterwards. The
    ''' result grows by each read; an empty file returns Nothing.
    ''' </summary>
    Private Function GetBytesFromFile(ByVal iSourceFileName As String) As Byte()
        Dim lFileContent() As Byte = Nothing
        ' The buffer holds 2001 bytes, since VB array bounds are inclusive. A 4500-byte file is
        ' read as 2001, 2001 and 498 bytes, giving arrays of 2001, 4002 and 4500.
        Dim lFileContentChunk(2000) As Byte
        Dim lIndex As Integer

        Dim cTempWorkbookName As String
        cTempWorkbookName = "BEx" & BExGUID.GetGuid25

        Dim cTempWorkbookLocation As String
        cTempWorkbookLocation = Environment.GetEnvironmentVariable("TEMP") & "\" & cTempWorkbookName & ".xls"
        System.IO.File.Copy(iSourceFileName, cTempWorkbookLocation)


        Dim lStream As System.IO.FileStream = IO.File.OpenRead(cTempWorkbookLocation)

        Dim lBytesRead As Integer = lStream.Read(lFileContentChunk, 0, lFileContentChunk.Length)
        Do While lBytesRead > 0
            ' ReDim Preserve resizes the result to exactly the bytes read so far, and the chunk is
            ' appended at lIndex.
            ReDim Preserve lFileContent(lIndex + lBytesRead - 1)
            Array.Copy(lFileContentChunk, 0, lFileContent, lIndex, lBytesRead)
            lIndex += lBytesRead
            lBytesRead = lStream.Read(lFileContentChunk, 0, lFileContentChunk.Length)
        Loop

        lStream.Close()

        If IO.File.Exists(cTempWorkbookLocation) Then IO.File.Delete(cTempWorkbookLocation)

        Return lFileContent
    End Function

    ''' <summary>
    ''' With iNewThread the update is handed to BExThreads. Otherwise it runs here, and a lost
    ''' connection shows the server error box while other errors are reported.
    ''' </summary>
    Public Overrides Sub FrontendUpdate(Optional ByVal iNewThread As Boolean = False, Optional ByVal iDoNotReadData As Boolean = False)

        If iNewThread Then
            BExThreads.ProcessFrontendUpdate(Me, True)
        Else
            Try
                MyBase.FrontendUpdate()
            Catch ex As BExApplication.BExConnectionLostException
                BExTools.ShowServerErrorBox(ex)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns Excel's XlBorderWeight constants: 1 hairline, 2 thin, -4138 medium, 4 thick. Any
    ''' other value returns 0.
    ''' </summary>
    Private Shared Function GetExcelBorderWeight(ByVal iBorderWeight As BExSemanticStyle.BExBorderWeight) As Integer
        Select Case iBorderWeight
            Case BExSemanticStyle.BExBorderWeight.Hairline
                Return 1
            Case BExSemanticStyle.BExBorderWeight.Thin
                Return 2
            Case BExSemanticStyle.BExBorderWeight.Medium
                Return -4138
            Case BExSemanticStyle.BExBorderWeight.Thick
                Return 4
        End Select
    End Function

    Friend Function GetExcelValueForName(ByVal iName As String) As Object
        Try
            ' Matches the exact Excel name text and returns the first match's Value; Excel
            ' includes the "Sheet!" prefix in the names of sheet-level entries. No match or a COM
            ' failure returns Nothing.
            For Each l As Object In Workbook.Names
                If l.Name = iName Then
                    Return l.Value
                End If
            Next
            Return Nothing
        Catch ex As COMException
            Trace.WriteLine("BExExcelApplication.GetExcelValueForName:  ")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Columns are only widened, never narrowed. A stored width of 12 raises a column of 8.43 to 12
    ''' but leaves one of 15 unchanged. A failing entry is traced and the loop goes on.
    ''' </summary>
    Friend Sub EnsureColumnWidth()
        Dim i As Integer
        For i = 0 To pColumnWidth.Count - 1
            Dim lObj As BExExcelApplication.RangeColumnWidth
            lObj = pColumnWidth(i)
            Try
                Dim l As Object
                ' The address has the external form "'[Book]Sheet'!Range", so it resolves in this
                ' workbook even when another one is active.
                l = BExConnect.ExcelApplication.Range("'[" & Replace(Workbook.Name, "'", "''") & "]" & Replace(lObj.lWorksheetName, "'", "''") & "'!" & lObj.RangeAddress)

                If l.ColumnWidth < lObj.ColumnWidth Then
                    l.ColumnWidth = lObj.ColumnWidth
                End If
            Catch ex As Runtime.InteropServices.COMException
                Trace.WriteLine("BExExcelApplication.EnsureColumnWidth-01:" & ex.Message)
            End Try
        Next
    End Sub

    Private Shared Function FromRGB(ByVal iInt As Integer) As Drawing.Color
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Description:	FromRGB(Long a_nColor)
        'Purpose    :	Splits a BGR-coded VB-Color into its components and returns
        '			a Color object corresponding to that long integer value
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer

        ' RGB(255,0,0) is 255, so this keeps the low byte. For 16744512 (hex FF8040) red is 64.
        red = iInt And RGB(255, 0, 0)


        ' Masks the middle byte and divides by 256; for hex FF8040 green is 128.
        green = (iInt And RGB(0, 255, 0)) \ (2 ^ 8)

        ' Masks the high byte and divides by 65536; for hex FF8040 blue is 255.
        blue = (iInt And RGB(0, 0, 255)) \ (2 ^ 16)

        Return Drawing.Color.FromArgb(red, green, blue)

    End Function

End Class
