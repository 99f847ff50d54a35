' Opens query views and workbooks in Excel and wires them to their data providers. A workbook ID
' comes from the caller or from the open dialog. The workbook content comes from the server or
' from the embedded template, and is written to a temp file. The file is opened in Excel and
' looked up again as a BExExcelApplication by its Excel name. OpenQueryThreaded layers query or
' view assignment, refresh and message handling on top of that chain, and OpenWorkbook() hands its
' work to a background thread through OpenWorkbookParam. PersistApplication and Process wrap
' serialization and base parameter processing with this class's error reporting.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.ui
Imports dramevel.bi.et.Configuration
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RSR_XLS_RFC
Imports dramevel.bi.et.common
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.analyzer.api.data
Imports Microsoft.Office.Core


Partial Public Class BExExcelApplication
	Inherits dramevel.bi.et.analyzer.api.BExApplication

#Region "implements"

       ''' <summary>
       ''' Runs on a worker thread with the QUERY or VIEWNM entry of the parameter. It opens the
       ''' default workbook as a host, assigns the query or view to every data provider, refreshes,
       ''' and then either shows the workbook or reports messages and closes it.
       ''' </summary>
       Private Shared Sub OpenQueryThreaded(ByVal iParameter As api.BExParameter)
		Dim lQueryID As String
           Dim lQuery As String
           Dim lProviderTechName As String = ""
           Dim lGENUNIID As String
           Dim lExcelApplication As BExExcelApplication
           Dim lResult As Boolean
           Dim lProvider As BExDataProvider = Nothing

		Dim lBExInvoker As New BExInvoker

		' Start time in ticks (100 ns units); the difference to the end time is reported to the
		' performance counter, so a run of 2.5 seconds adds 25,000,000.
		Dim lLuwNumber As Long = DateTime.Now.Ticks

           Try
               ' Nothing happens unless at least one of QUERY or VIEWNM is non-empty; the toolbar
               ' update and timing below still run in that case.
               If iParameter.Item("QUERY", 0) <> "" Or iParameter.Item("VIEWNM", 0) <> "" Then
                   Dim lWorkbookID As String = CommunicationFactory.SAPConnection.DefaultWorkbook
                   lQueryID = iParameter.Item("QUERY", 0).Replace("!", "PROV_") 'KMS 1344807 BEx Analyzer hides leading underline in worksheet name
                   ' With QUERY empty the view name is used as the workbook's local name instead;
                   ' both empty raises an internal error.
                   If lQueryID = "" Then
                       lQueryID = iParameter.Item("VIEWNM", 0)
                       If lQueryID = "" Then
                           BExXMessage.RaiseXMessage(New Exception("BExExcelApplication.OpenQueryThreaded: 01"))
                       End If
                   End If

                   Dim loldscreenupdating As Boolean
                   loldscreenupdating = BExConnect.ExcelApplication.ScreenUpdating
                   ' Screen updating is switched off only while the workbook opens and is restored
                   ' right afterwards, so the open does not redraw Excel.
                   BExConnect.ExcelApplication.ScreenUpdating = False

                   ' Opened in add-in mode, so the default workbook ID is used as is and the temp
                   ' file is named after the query or view ID.
                   lExcelApplication = BExExcelApplication.OpenWorkbook(lWorkbookID, True, lQueryID)

                   BExConnect.ExcelApplication.ScreenUpdating = loldscreenupdating

                   lQuery = iParameter.Item("QUERY", 0)
                   lGENUNIID = iParameter.Item("GENUNIID", 0)
                   Dim lViewID As String
                   If lQuery = "" Then
                       lViewID = iParameter.Item("VIEWNM", 0)
                   End If

                   If Not lExcelApplication Is Nothing Then

                       ' lProvider is declared outside the loop, so after the loop it still holds
                       ' the last provider. It stays Nothing if there were none, which the caption
                       ' step below relies on.
                       For Each lProvider In lExcelApplication.DataProviders
                           If lQuery <> "" Then
                               lProvider.AssignQuery(lQuery, iParameter.Item("INFOCUBE", 0), iParameter.Item("RRI_VARIABLE_VALUE", 0), iParameter.Item("GENUNIID", 0))
                           Else
                               lProvider.AssignView(lViewID)
                           End If
                       Next lProvider

                       If CommunicationFactory.Connected Then
                           If lProviderTechName <> "" Then
                               lResult = lExcelApplication.Refresh(False)
                           Else
                               lResult = lExcelApplication.Refresh()
                           End If

                           ' Connected is checked again because the refresh itself can lose the
                           ' connection.
                           If lResult AndAlso CommunicationFactory.Connected Then
                               lExcelApplication.Synchronize = True

                               Dim lWorkbook As Object
                               lWorkbook = lExcelApplication.Workbook

                               'KMS 1333096 remove empty object panel
                               If lExcelApplication.Messages.WorstMessageType >= BExMessage.MessageType.Warning Then

                                   ' The popup is shown through the invoker, so BExConnect decides
                                   ' how the form is displayed relative to Excel. It is disposed
                                   ' right after it returns.
                                   Dim lMessagePopup As Form = New BExMessagePopup(lExcelApplication.Messages)

                                   lBExInvoker.SetForm(lMessagePopup)
                                   BExConnect.ShowForm(lBExInvoker)

                                   BExMenu.AdjustToolbars(False)

                                   lMessagePopup.Dispose()

                                   BExConnect.CloseWorkbookVBA(lWorkbook.name)
                                   lExcelApplication.Dispose()
                                   Return
                               End If

                               ' Each window is made visible separately; a COM error on one window
                               ' is only traced so the others are still shown.
                               For Each lWindow As Object In lWorkbook.windows
                                   Try
                                       lWindow.Visible = True
                                       Trace.WriteLine("BExExcelApplication - OpenQueryThreaded ---- Windows visible is set to true ")
                                   Catch e As System.Runtime.InteropServices.COMException
                                       Trace.WriteLine("BExExcelApplication.OpenQueryThreaded 01: " & e.Message)
                                   End Try
                               Next

                               If Not lProvider Is Nothing Then
                                   ' The first window takes the description of the last provider's
                                   ' query as its caption.
                                   lExcelApplication.Workbook.windows(1).caption = lProvider.Request.Properties.QueryDescription
                               End If
                               ' Cleared so the workbook no longer counts as loaded from the
                               ' server once the query result is in it;
                               ' OpenWorkbookOpenTheSavedWorkbook sets this flag.
                               lExcelApplication.pLoadedFromServer = False
                           End If
                       Else
                           ' Without a connection the collected messages are shown, and the
                           ' workbook is closed without saving and disposed.
                           Dim lMessagePopup As Form = New BExMessagePopup(lExcelApplication.Messages)

                           lBExInvoker.SetForm(lMessagePopup)
                           BExConnect.ShowForm(lBExInvoker)

                           BExMenu.AdjustToolbars(False)

                           lMessagePopup.Dispose()

                           lExcelApplication.Workbook.close(False)
                           lExcelApplication.Dispose()
                       End If
                   End If
               End If

               BExMenu.AdjustToolbars(False)

               BExPerformanceCounter.IncreaseOpenQuery(DateTime.Now.Ticks - lLuwNumber)
           Catch e As BExConnectionLostException
               BExTools.ShowServerErrorBox(e)
           Catch e As Exception
               BExXMessage.RaiseXMessage(e)
           End Try
	End Sub

	''' <summary>
	''' Opens the default workbook
	''' </summary>
	''' <remarks></remarks>
	Friend Shared Sub OpenWorkbook()
		' The dialog result is packed into a parameter so the actual opening runs through
		' BExThreads on OpenWorkbookParam.
		Dim lParameter As New api.BExParameter
           Dim lWorkbookID As String
           Dim lWorkbookTitle As String
           Trace.WriteLine("openworkbook")
           lWorkbookID = OpenWorkbookGetWorkbookId("", lWorkbookTitle)

           ' An empty ID means the dialog was cancelled or there is no connection. VB compares
           ' Nothing equal to "", so the Nothing returned when not connected also ends here.
           If lWorkbookID = "" Then
               Return
           End If

           lParameter.Add("WORKBOOK", lWorkbookID)
           lParameter.Add("WORKBOOK_TITLE", lWorkbookTitle)

           BExThreads.Execute(New BExThreads.ProcessParameterSubExecuter(AddressOf BExExcelApplication.OpenWorkbookParam, lParameter))
       End Sub

       ''' <summary>
       ''' Returns Nothing if no ID is chosen or the workbook is not found. cLocalFileName is
       ''' replaced by the full temp path of the file written.
       ''' </summary>
       Friend Shared Function OpenWorkbook(ByVal iWorkbookId As String, ByVal iAddin As Boolean, Optional ByRef cLocalFileName As String = "") As BExExcelApplication
           Dim lSavedWorkbook As String = ""
           Dim lWorkbookID As String

           Trace.WriteLine("openworkbook with param")

           ' In add-in mode the given ID is used directly and no logon or dialog happens;
           ' otherwise OpenWorkbookGetWorkbookId logs on and checks the connection first.
           If Not iAddin Then
               lWorkbookID = OpenWorkbookGetWorkbookId(iWorkbookId, "")

               If lWorkbookID = "" Then
                   Return Nothing
               End If
           Else
               lWorkbookID = iWorkbookId
           End If

           Try
               OpenWorkbookGetTheMimeAndStoreItOnTemp(lWorkbookID, cLocalFileName, lSavedWorkbook)
           Catch e As WorkbookNotFound
               ' Only the message text differs between the add-in case and a workbook chosen by
               ' the user.
               If iAddin Then
                   MsgBox(BExAddInTexts.TheDefaultWorkbookCouldNotBeFound, MsgBoxStyle.Information, BExAddInTexts.BExAnalyzer)
               Else
                   MsgBox(BExAddInTexts.TheWorkbookCouldNotBeFound, MsgBoxStyle.Information, BExAddInTexts.BExAnalyzer)
               End If

               Return Nothing
           End Try

           OpenWorkbookOpenTheSavedWorkbook(cLocalFileName, lSavedWorkbook, lWorkbookID, iAddin)
           If Not iAddin Then
               ' Called only for workbooks opened outside add-in mode.
               CommunicationFactory.RSR_XLS_RFC.StatisticStepClose(Nothing, Nothing)
           End If

           ' The lookup uses the Excel workbook name produced by the temp-file step, which may be
           ' a GUID name if the usual name was taken.
           Return BExApplication(lSavedWorkbook)
       End Function

       ''' <summary>
       ''' lFilename is passed unset, so the temp file is named after the workbook ID.
       ''' </summary>
       Private Shared Sub OpenWorkbookParam(ByVal iParameter As api.BExParameter)
           Dim lFilename As String
           Dim loldscreenupdating As Boolean
           Trace.WriteLine("openworkbookparam")

           Try
               Dim lApp As BExExcelApplication
               lApp = BExExcelApplication.OpenWorkbook(iParameter.Item("WORKBOOK", 0).ToString, False, lFilename)

               If lApp Is Nothing Then
                   Return
               End If

               ' Without a title the workbook keeps its default caption.
               If iParameter.Item("WORKBOOK_TITLE", 0) <> "" Then
                   lApp.Description = iParameter.Item("WORKBOOK_TITLE", 0)

                   Try
                       ' A hidden window is shown briefly with screen updating off so its caption
                       ' can be set, then hidden again. A visible window just gets the caption.
                       If Not lApp.Workbook.windows(1).visible Then
                           loldscreenupdating = BExConnect.ExcelApplication.screenupdating
                           BExConnect.ExcelApplication.screenupdating = False
                           lApp.Workbook.windows(1).Visible = True
                           Trace.WriteLine("BExExcelApplication - OpenWorkbookParam ---- Windows visible is set to true ")
                           lApp.Workbook.windows(1).Caption = lApp.Description
                           Trace.WriteLine("BExExcelApplication - OpenWorkbookParam ---- Windows visible is set to false ")
                           lApp.Workbook.windows(1).Visible = False
                           BExConnect.ExcelApplication.screenupdating = loldscreenupdating
                       Else
                           lApp.Workbook.windows(1).caption = lApp.Description
                       End If

                   Catch ex As System.Runtime.InteropServices.COMException
                       Trace.WriteLine("BExAddin.OpenWorkbookParam: " & ex.Message)
                   End Try
               End If

           Catch e As Exception
               BExXMessage.RaiseXMessage(e)
           End Try
       End Sub

       ''' <summary>
       ''' Gets the workbook bytes from the server, or from the embedded template when the ID is
       ''' empty. It writes them to the TEMP folder and returns both the full path and the name
       ''' Excel will give the workbook.
       ''' </summary>
       Private Shared Sub OpenWorkbookGetTheMimeAndStoreItOnTemp(ByVal iWbid As String, _
        ByRef cLocalFileName As String, _
        ByRef eExcelName As String)
           Dim lOpenFile As Boolean
           Dim lMime() As Byte = Nothing
           Dim lMessage As String = ""
           Dim lMessages As BICS_PROV_T_MESSAGE
           Trace.WriteLine("OpenWorkbookGetTheMimeAndStoreItOnTemp")

           'if not local file but workbook got from server
           If iWbid <> "" Then
               Dim lPar As New api.BExParameter
               lPar.Add("APPLICATION", "OPEN")
               lPar.Add("WORKBOOK_ID", iWbid)
               CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(lPar.ToString(), lMessage, lMime, lMessages)
               lOpenFile = True
               ' A response whose bytes are all zero, or an empty array, counts as a missing
               ' workbook and raises WorkbookNotFound for OpenWorkbook to handle.
               For Each lBits As Byte In lMime
                   If lBits <> 0 Then
                       lOpenFile = False
                       Exit For
                   End If
               Next
               If lOpenFile Then
                   Throw New WorkbookNotFound
               End If
           Else 'when not workbook from server, use template in manifest
               Dim lAssem As Reflection.Assembly
               lAssem = System.Reflection.Assembly.GetExecutingAssembly()
               Dim lStream As IO.Stream
               ' The template is read whole into lMime, sized from the stream length, so both
               ' branches reach the file write with a filled buffer.
               lStream = lAssem.GetManifestResourceStream("DefaultWorkbook.xls")
               If lStream Is Nothing Then
                   BExXMessage.RaiseXMessage(New Exception("BExExcelApplication.OpenWOrkbookGetTheMimeAndStoreItOnTemp: 01"))
               End If
               ReDim lMime(lStream.Length - 1)
               lStream.Read(lMime, 0, lStream.Length)
               lStream.Close()
           End If

           ' With no local name, the file is named after the workbook ID, e.g. ID WB1 gives
           ' %TEMP%\WB1.xls and Excel name WB1.xls.
           If cLocalFileName = "" Then
               cLocalFileName = Environment.GetEnvironmentVariable("TEMP") & "\" & iWbid & ".xls"
               eExcelName = iWbid & ".xls"
               Try
                   ' Indexing Workbooks with a name that is not open throws a COMException, which
                   ' is swallowed and keeps the chosen name. A name already open switches to a
                   ' GUID-based name so both workbooks can coexist.
                   If BExConnect.ExcelApplication.workbooks(eExcelName) IsNot Nothing Then
                       eExcelName = BExGUID.GetGuid25 & ".xls"
                       cLocalFileName = Environment.GetEnvironmentVariable("TEMP") & "\" & eExcelName
                   End If
               Catch ex As System.Runtime.InteropServices.COMException

               End Try
           Else
               ' A slash cannot appear in a file name, so it becomes "!"; e.g. local name Q/1
               ' gives %TEMP%\Q!1.xls and Excel name Q!1.xls.
               cLocalFileName = cLocalFileName.Replace("/", "!")
               eExcelName = cLocalFileName & ".xls"
               cLocalFileName = Environment.GetEnvironmentVariable("TEMP") & "\" & cLocalFileName & ".xls"
               Try
                   If BExConnect.ExcelApplication.workbooks(eExcelName) IsNot Nothing Then
                       eExcelName = BExGUID.GetGuid25 & ".xls"
                       cLocalFileName = Environment.GetEnvironmentVariable("TEMP") & "\" & eExcelName
                   End If
               Catch ex As System.Runtime.InteropServices.COMException

               End Try
           End If

           'store mime on local temp
           If IO.File.Exists(cLocalFileName) Then
               ' An old file with the same name is deleted first. If it is locked, a GUID name is
               ' used instead, and only a failure to delete that file as well is reported.
               Try
                   IO.File.Delete(cLocalFileName)
               Catch ex As IO.IOException
                   eExcelName = BExGUID.GetGuid25 & ".xls"
                   cLocalFileName = Environment.GetEnvironmentVariable("TEMP") & "\" & eExcelName
                   If IO.File.Exists(cLocalFileName) Then
                       Try
                           IO.File.Delete(cLocalFileName)
                       Catch exInner As IO.IOException
                           BExXMessage.RaiseXMessage(exInner)
                       End Try
                   End If
               End Try
           End If

           Dim lStreamFile As IO.FileStream
           ' File.Create overwrites, so the file on disk holds exactly the new bytes.
           lStreamFile = IO.File.Create(cLocalFileName)
           lStreamFile.Write(lMime, 0, lMime.Length)
           lStreamFile.Close()
       End Sub

       ''' <summary>
       ''' Logs on and returns the given ID unchanged, or asks the user through the open dialog when
       ''' it is empty. Returns Nothing when there is no connection after logon.
       ''' </summary>
       Private Shared Function OpenWorkbookGetWorkbookId(ByVal iWorkbookID As String, _
                                                          Optional ByRef cWorkbookTitle As String = "") As String
           Dim lOpenResult As BExOpenSaveServices.OSOpenResult
           Dim lObjectInfo As BExOpenSaveServices.OSObjectInformation
           Dim lWorkbookID As String
           BExConnect.Logon()
           Trace.WriteLine("OpenWorkbookGetWorkbookId")

           If Not CommunicationFactory.Connected Then
               Return Nothing
           End If

           If iWorkbookID = "" Then
               Try
                   ' The Excel cursor is switched for the time the dialog is open and set back
                   ' after it closes.
                   BExConnect.ExcelApplication.Cursor = 2

                   lOpenResult = BExHelpWindows.OpenWorkbook(0)

                   BExConnect.ExcelApplication.Cursor = -4143
               Catch e As Exception
                   Throw e
               End Try

               ' A cancelled dialog leaves the ID unset, so nothing is added to the user settings
               ' and the caller sees an empty result.
               If Not lOpenResult Is Nothing Then
                   lObjectInfo = lOpenResult.SelectedObjectInfo
                   lWorkbookID = lObjectInfo.ObjKey
                   cWorkbookTitle = lObjectInfo.ObjText
               End If
               'End of file open dialogue

               If lWorkbookID <> "" Then
                   ' The chosen object is recorded in the user settings.
                   BExUserSettings.AddObject(lObjectInfo)
               End If
           Else
               lWorkbookID = iWorkbookID
           End If

           Return lWorkbookID

       End Function

       ''' <summary>
       ''' Opens the temp file in Excel and finds its BExExcelApplication by Excel name, then
       ''' refreshes it if the workbook asks for that. It marks the workbook as loaded from the
       ''' server and stores its ID.
       ''' </summary>
       Private Shared Sub OpenWorkbookOpenTheSavedWorkbook(ByVal iFilename As String, _
                                                            ByVal iExcelName As String, _
                                                            ByVal iWbid As String, _
                                                            ByVal iAddin As Boolean)
           Dim lExcelApp As BExExcelApplication
           Dim lSavedWorkbook As Object
           Dim lvisible As Boolean
           lvisible = BExConnect.ExcelApplication.visible

           Trace.WriteLine("BExExcelApplication - OpenWorkbookOpenTheSavedWorkbook ---- Windows visible is set to lvisible : " & lvisible)

           Trace.WriteLine("OpenWorkbookOpenTheSavedWorkbook 1")
           Try
               ' An open failure is reported but not rethrown. The lookup below then finds no
               ' application and the sub exits.
               BExConnect.ExcelApplication.Workbooks.Open(iFilename)
               Trace.WriteLine("OpenWorkbookOpenTheSavedWorkbook 2")
           Catch ex As Exception
               BExXMessage.RaiseXMessage(ex)
           End Try

           Trace.WriteLine("OpenWorkbookOpenTheSavedWorkbook 3")
           lExcelApp = BExApplication(iExcelName)

           If lExcelApp Is Nothing Then
               Exit Sub
           End If

           'KMS 1292070
           If lExcelApp.Properties.RefreshWBOnOpen Then

               'necessary because we should not stop BEx mode
               'kms 1321201
               While BExThreads.IsBusy(False)
               End While

               BExMenu.Refresh(iExcelName)
           End If

           lExcelApp.pLoadedFromServer = True
           lSavedWorkbook = lExcelApp.Workbook
           ' Storing the server ID ties the opened temp copy to its workbook on the server.
           lExcelApp.pWorkbookID = iWbid

           Trace.WriteLine("OpenWorkbookOpenTheSavedWorkbook 4")

           ' In add-in mode the windows are left as they are; OpenQueryThreaded shows them itself
           ' after a successful refresh.
           If Not iAddin Then
               For i As Integer = 1 To lSavedWorkbook.windows.count
                   Trace.WriteLine("BExExcelApplication - OpenWorkbookOpenTheSavedWorkbook ---- Windows visible is set to true")
                   lSavedWorkbook.windows(i).Visible = True
               Next
           End If
       End Sub
#End Region

       ''' <summary>
       ''' Serializes this application into the script object's text, then forces a full Excel
       ''' recalculation, and returns the script text.
       ''' </summary>
       Private Function PersistApplication() As String
           Dim lScript As Script
           Dim lString As String

           lScript = Nothing

           Try

               lScript = SerScript
               lScript.ScriptText = SerializeApplication(Me)
               BExConnect.ExcelApplication.CalculateFull()

           Catch e As Exception
               BExXMessage.RaiseXMessage(e)
           End Try

           lString = lScript.ScriptText

           Return lString
       End Function

       ''' <summary>
       ''' Base processing with the same error handling as OpenQueryThreaded: a lost connection
       ''' shows the server error box and other errors go to the message handler, so nothing
       ''' propagates to the caller.
       ''' </summary>
       Public Overrides Sub Process(ByVal iParameter As api.BExParameter)

           ' KMS 1327696
           Try
               MyBase.Process(iParameter)
           Catch e As BExConnectionLostException
               BExTools.ShowServerErrorBox(e)
           Catch e As Exception
               BExXMessage.RaiseXMessage(e)
           End Try

       End Sub

   End Class
