' Drives a separate Excel instance through COM to precalculate a workbook with one of two add-ins.
' InitConnection picks the add-in from the version flag, loads it, records Excel's process id and
' launches the server connection. Calculate then opens the file named by FileName(), refreshes it
' through that add-in and saves it, and GetBytes reads the result back and deletes it. The Excel
' object, process id, add-in choice and file name are instance state shared by these calls, so
' InitConnection has to run before Calculate, and the file at FileName() has to exist before
' Calculate opens it.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Data
Imports System.IO
Imports dramevel.bi.et.common


Public Class BexExcelPrecDll
    Private pPath As String
    Private pHandle As Integer
    ''' <summary>
    ''' Process id of the Excel instance as reported by the add-in's GetPid macro; zero means
    ''' KillProc has nothing to end.
    ''' </summary>
    Private pPid As Integer
    Private pBytes As Byte()
    ''' <summary>
    ''' True selects the sapbexp.xla path and False the BExAnalyzer.xla path; only InitConnection
    ''' sets it.
    ''' </summary>
    Private pOldWorkbook As Boolean = False
    Private pFileName As String
    Private pExtension As String = "xls"
    ''' <summary>
    ''' Late-bound Excel Application, created lazily by ExcelApp and dropped by KillProc so the next
    ''' access builds a new one.
    ''' </summary>
    Private pExcelApp As Object
    Private pcreateThreadname As String
    Private pFileSize As Integer = 0

    Private Const cExcel As String = "Excel.Application"
    Private Const cSAPBEXp As String = "sapbexp.xla"
    Private Const cBExAnalyzer As String = "BExAnalyzer.xla"
    Private Const cTrue As String = "X"

    Public Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hwnd As Long, ByRef lpdwProcessId As Long) As Long


    ''' <summary>
    ''' Shared fields, so every instance locks on the same objects: CreateObject calls are
    ''' serialized across all instances, and so are KillProc calls.
    ''' </summary>
    Private Shared psLockExcel As String = "LockExcel"
    Private Shared psLockMe As String = "LockMe"

    ''' <summary>
    ''' Marking each workbook as saved keeps Close and Quit from stopping at a save prompt; any
    ''' failure is only traced, so the caller never sees an error.
    ''' </summary>
    Public Sub Abort_calculation()
        Try
            For Each wkbook In ExcelApp.workbooks
                wkbook.saved = True
            Next wkbook

            ExcelApp.Workbooks.Close()
            ExcelApp.Quit()
            'Add abort logic:
            KillProc()
        Catch ex As Exception
            BExTrace.WriteLine(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates to StartCalc; the result is True only when the add-in's refresh returned 1, and
    ''' errors come back through eException rather than being thrown.
    ''' </summary>
    Public Function Calculate(ByVal iFilename As String, ByVal iVariant As String, ByVal iVarTable As Data.DataTable, ByRef eException As Exception, ByRef eTrace As String) As Boolean
        Return StartCalc(eException, eTrace, iVariant, iVarTable)
    End Function

    Public Sub DeleteFile()
        Try
            BExFileUtilities.Delete(FileName())
        Catch ex As Exception
            System.Diagnostics.Trace.WriteLine("BExExcePrecDll.DeleteFile: " & ex.Message & " (" & FileName() & ")")
            System.Diagnostics.Trace.Flush()
        End Try
        ' Cleared even when the delete fails, so the next FileName() call generates a new name.
        pFileName = ""
    End Sub
    ''' <summary>
    ''' Application object that execute the sapbexp.xla
    ''' </summary>
    Public ReadOnly Property ExcelApp() As Object
        Get
            ' Runs on every access, so late-bound calls on the returned object happen under the
            ' en-US culture.
            System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture("en-US")

            If pExcelApp Is Nothing Then
                Try
                    'This avoids a COM initialization exception on scheduled tasks being assigned to a worker thread.
                    SyncLock psLockExcel
                        pExcelApp = CreateObject(cExcel)
                    End SyncLock

                Catch ex As Exception
                    Dim loopCount As Integer
                    loopCount = 0
                    pExcelApp = Nothing

                    ' After a failed first attempt, retries once a minute for up to 60 attempts,
                    ' so a caller can block for about an hour before the exception below is
                    ' thrown.
                    While pExcelApp Is Nothing And loopCount < 60
                        Threading.Thread.Sleep(60000)
                        Try
                            'This avoids a COM initialization exception on scheduled tasks being assigned to a worker thread.
                            loopCount += 1
                            SyncLock psLockExcel
                                pExcelApp = CreateObject(cExcel)
                            End SyncLock
                        Catch ex2 As Exception
                            BExTrace.WriteLine("BExExcelPrecDll.ExcelApp-78:")
                            BExTrace.WriteLine(ex2)
                            BExTrace.WriteLineSeparator()
                        End Try
                    End While
                End Try

                If pExcelApp Is Nothing Then
                    Throw New Exception("Failed to create Excel Application")
                End If

                ' Visibility comes from the SHOWEXCEL value under HKLM; a missing key, a missing
                ' value (default False) or a value CBool cannot convert all leave Excel hidden.
                Dim settingsKey As RegistryKey
                settingsKey = Registry.LocalMachine.OpenSubKey("Software\SAP\BEx")
                If Not settingsKey Is Nothing Then
                    Try
                        pExcelApp.Visible = CBool(settingsKey.GetValue("SHOWEXCEL", False))

                    Catch ex As InvalidCastException
                        pExcelApp.Visible = False
                    Catch ex As FormatException
                        pExcelApp.Visible = False
                    End Try
                Else
                    pExcelApp.Visible = False
                End If

            Else
                ' An existing object is probed by reading Version; if that COM call fails, it is
                ' replaced by a new instance in a single attempt, and a second failure is thrown.
                Dim l_version As Object
                Try
                    l_version = pExcelApp.version
                Catch ex As Exception
                    Try
                        pExcelApp = CreateObject(cExcel)
                    Catch ex2 As Exception
                        BExTrace.WriteLine("BExExcelPrecDll.ExcelApp-98:")
                        BExTrace.WriteLine(ex2)
                        BExTrace.WriteLineSeparator()
                        Throw New Exception("Failed to create Excel Application")
                    End Try
                End Try
            End If

            Return pExcelApp

        End Get
    End Property
    ''' <summary>
    ''' Returns the file that is currently being calculated
    ''' </summary>
    Public Function FileName() As String
        ' Builds a name from a fresh GUID and a counter and repeats until no such file exists in
        ' the Workbooks folder; e.g. if "..._0.xls" exists, a new GUID with "_1" is tried.
        If pFileName = "" Then
            Dim i As Integer
            Do
                pFileName = "SAPBEXPREC" & BExGUID.GetGuid25 & "_" & i & "." & Extension
                pPath = BExFileUtilities.Workbooks & "\"
                i += 1
            Loop While IO.File.Exists(pPath & pFileName)
        End If
        ' Runs on every call, including calls that reuse the cached name.
        BExFileUtilities.AddFile(pPath & pFileName)
        Return pPath & pFileName
    End Function

    Public Property Extension() As String
        Get
            Return pExtension
        End Get
        Set(ByVal value As String)
            pExtension = value
        End Set
    End Property

    Public Property FileSize() As Integer
        Get
            Return pFileSize
        End Get
        Set(ByVal value As Integer)
            pFileSize = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the whole file and then deletes it; because DeleteFile clears the cached name, a
    ''' second read targets a newly generated path that does not exist.
    ''' </summary>
    Public ReadOnly Property GetBytes() As Byte()
        Get
            Dim lBytes() As Byte
            Dim lLength As Long
            Dim lStream As IO.FileStream = IO.File.OpenRead(FileName())
            lLength = lStream.Length
            ' The upper bound is length minus one, so an empty file gives a zero-length array.
            ReDim lBytes(CInt(lLength) - 1)
            lStream.Read(lBytes, 0, CInt(lLength))
            lStream.Close()
            DeleteFile()
            Return lBytes
        End Get
    End Property

    Public Function InitConnection(ByVal iSysno As String, ByVal iUser As String, ByVal iGWService As String, ByVal IGWHost As String, ByVal iSessionid As String, ByVal iNewVersion As String, ByRef eMessage As String) As Boolean
        Dim myHandle As Integer

        ' Only exactly "X" selects BExAnalyzer.xla; any other value, including an empty string,
        ' selects sapbexp.xla.
        If iNewVersion = cTrue Then
            pOldWorkbook = False
        Else
            pOldWorkbook = True
        End If
        If pOldWorkbook Then
            'add the sapbexp.xla addin:
            Try
                ' Indexing Workbooks by a name that is not loaded raises a COMException, so the
                ' catch below opens the add-in from the application directory as well.
                If ExcelApp.workbooks(cSAPBEXp) Is Nothing Then
                    ExcelApp.Workbooks.Open(FileName:=AppDomain.CurrentDomain.BaseDirectory & "\sapbexp.xla")
                End If
            Catch exI As System.Runtime.InteropServices.COMException
                ExcelApp.Workbooks.Open(FileName:=AppDomain.CurrentDomain.BaseDirectory & "\sapbexp.xla")
            End Try
            'set the trace writer
            Try
                If ExcelApp.workbooks(cSAPBEXp) Is Nothing Then
                    Throw New Exception("Precalculation Failed: sapbexp could not be loaded!")
                End If
                ' Hands the add-in a BExTraceWriter object; a missing add-in or a COM failure here
                ' becomes a generic precalculation exception.
                ExcelApp.run("sapbexp.xla!SetTraceWriter", New BExTraceWriter())
            Catch exI As System.Runtime.InteropServices.COMException
                BExTrace.WriteLine(exI)
                Throw New Exception("Precalculation Failed: sapbexp could not be loaded!")
            End Try
        Else
            ' RunAutoMacros(1) runs the add-in's auto-open macros, which Workbooks.Open does not
            ' run when Excel is driven through COM.
            ExcelApp.Workbooks.Open(AppDomain.CurrentDomain.BaseDirectory & "\" & cBExAnalyzer).runautomacros(1)
            ExcelApp.workbooks(cBExAnalyzer).RunAutoMacros(1)
            System.Diagnostics.Trace.WriteLine("Using Version " & ExcelApp.workbooks(cBExAnalyzer).CustomDocumentProperties("Version").value & " of BExAnalyzer.xla")

        End If

        If pOldWorkbook Then
            ' The pid is taken from inside Excel so that KillProc ends exactly this instance.
            pPid = CLng(ExcelApp.Run("sapbexp.xla!GetPid"))
            myHandle = ExcelApp.Run("sapbexp.xla!SAPBEX0serverLaunch", iSysno, iUser, iGWService, IGWHost, iSessionid)
        Else
            pPid = CLng(ExcelApp.Run("BExAnalyzer.xla!GetPid"))
            eMessage = "Message: "
            myHandle = ExcelApp.Run("BExAnalyzer.xla!SAPBEX0serverLaunch", iSysno, iUser, iGWService, IGWHost, iSessionid, eMessage)
        End If
        ' Success means the launch macro returned a nonzero handle.
        Return myHandle <> 0
    End Function
    ''' <summary>
    ''' First checks that the selected add-in is loaded (a missing one raises a COMException and
    ''' gives False), then asks the add-in itself.
    ''' </summary>
    Public Function IsConnected() As Boolean
        Dim connected As Boolean
        If pOldWorkbook Then
            Try
                If ExcelApp.workbooks(cSAPBEXp) Is Nothing Then
                    Return False
                End If
            Catch exI As System.Runtime.InteropServices.COMException
                BExTrace.WriteLine(exI)
                Return False
            End Try
            ' The old add-in's macro receives the variable as an argument instead of returning a
            ' value like the new add-in.
            ExcelApp.Run("sapbexp.xla!SAPBEXConnected", connected)
            Return connected
        Else
            Try
                If ExcelApp.workbooks(cBExAnalyzer) Is Nothing Then
                    Return False
                End If
            Catch exI As System.Runtime.InteropServices.COMException
                BExTrace.WriteLine(exI)
                Return False
            End Try
            connected = ExcelApp.Run("BExAnalyzer.xla!isConnected")
            Return connected
        End If
    End Function

    ''' <summary>
    ''' Under the shared lock: a zero pid or a pid with no running process counts as success;
    ''' otherwise the process is killed and both pid and Excel object are cleared, and these are
    ''' cleared too when the kill fails.
    ''' </summary>
    Public Function KillProc() As Boolean
        Dim pr As New Process
        SyncLock psLockMe
            Try
                If pPid = 0 Then
                    Return True
                End If
                Try
                    pr = Process.GetProcessById(pPid)
                Catch ex As ArgumentException
                    BExTrace.WriteLine("KillProc: no process found with pid:" & pPid)
                    Return True
                End Try
                If Not pr Is Nothing Then
                    pr.Kill()
                End If
                pPid = Nothing
                pExcelApp = Nothing
                Return True
            Catch ex As Exception
                BExTrace.WriteLine(ex)
                pPid = Nothing
                pExcelApp = Nothing
                Return False
            End Try
        End SyncLock
    End Function

    ''' <summary>
    ''' Used only on the sapbexp.xla path; a null or empty table adds nothing.
    ''' </summary>
    Private Sub PrepareVariables(ByVal iDataTable As DataTable)
        If Not iDataTable Is Nothing AndAlso iDataTable.Rows.Count > 0 Then
            Dim lWorksheetName As String
            Dim lWorksheet As Object

            'insert the input values from the input datatable into a precalc worksheet.
            lWorksheetName = ExcelApp.run("SAPBEXP.xla!AddWorksheet")
            ' The sheet is looked up in the active workbook, which is why StartCalc calls this
            ' right after opening the target file.
            lWorksheet = ExcelApp.activeworkbook.worksheets(lWorksheetName)

            Dim lValues(,) As String
            Dim lRowcount As Integer = 0
            Dim lRow As DataRow
            Dim i As Integer

            ' Sized rows by columns, e.g. 2 rows and 3 columns give bounds (1, 2).
            ReDim lValues(iDataTable.Rows.Count - 1, iDataTable.Columns.Count - 1)

            For Each lRow In iDataTable.Rows
                For i = 0 To iDataTable.Columns.Count - 1
                    If IsDBNull(lRow.Item(i)) Then
                        lValues(lRowcount, i) = ""
                    Else
                        ' DBNull became an empty string above; other values convert to String
                        ' implicitly under the thread's en-US culture.
                        lValues(lRowcount, i) = lRow.Item(i)
                    End If
                Next
                lRowcount += 1
            Next

            If lRowcount > 0 Then
                ExcelApp.run("SAPBEXP.xla!AddVariables", lValues)
            End If
        End If
    End Sub 'PrepareVariables


    Private Function StartCalc(ByRef eException As Exception, ByRef eTrace As String, ByVal iVariant As String, Optional ByVal iVarTable As DataTable = Nothing) As Boolean
        'see 4879457 2006. The COM process send us a message in the precalc trace 
        'and  in the BW there is an functionality which open the trace file in the browser.
        'then the BW operator get this name in the browser and with parameter decide, 
        'which trace he download without any athentication test. Beside this feature, this 
        'change avoids a too long filename.
        Dim lTraceReferenceString As New String("Trace: ")
        ' The add-in returns 1 on success; any other value leaves the workbook unsaved and makes
        ' StartCalc return False.
        Dim returnvalue As Short

        Try

            ' Without a connection, every workbook is closed unsaved and Excel is quit and killed
            ' before reporting through eTrace.
            If Not IsConnected() Then
                For Each l_wb In ExcelApp.workbooks
                    l_wb.saved = True
                    Dim l_name As String = l_wb.name
                    l_wb.close()
                Next

                ExcelApp.Quit()
                KillProc()

                eTrace = "Connection was not passed to Excel"
                Return False
            End If

            ' Links are not updated on open; this workbook becomes the active one that
            ' PrepareVariables writes into.
            Dim l_workbook As Object = ExcelApp.Workbooks.Open(FileName:=FileName(), UpdateLinks:=False)

            If pOldWorkbook = True Then
                PrepareVariables(iVarTable)
                ' Variables are prepared before the refresh so the macro can find the worksheet
                ' that PrepareVariables filled.
                returnvalue = ExcelApp.Run("sapbexp.xla!SAPBEXrefresh", True, Nothing, True, iVariant, lTraceReferenceString)
            Else
                ' The new add-in takes the variable table and the target file name directly
                ' instead of reading a prepared worksheet.
                returnvalue = ExcelApp.Run("BExanalyzer.xla!MenuRefreshPrecalc", iVarTable, FileName(), lTraceReferenceString, iVariant)
                Try
                    ' Link type 1 is an Excel workbook link, so this removes the workbook's
                    ' reference to the add-in before saving; a failure is only traced.
                    l_workbook.breaklink(AppDomain.CurrentDomain.BaseDirectory & cBExAnalyzer, 1)
                Catch ex As Exception
                    BExTrace.WriteLine(ex)
                End Try
            End If

            If returnvalue = 1 Then
                Dim l_name As String = l_workbook.name
                l_workbook.Close(SaveChanges:=True)

            End If

            ' Every remaining workbook, add-ins included, is marked saved so closing it never
            ' prompts.
            For Each l_wb In ExcelApp.workbooks
                l_wb.saved = True
                Dim l_name As String = l_wb.name
                l_wb.close()
            Next

            ExcelApp.Workbooks.Close()
            ExcelApp.Quit()
            KillProc()

        Catch ex As Exception
            ' The error path also kills Excel and leaves eTrace as the caller passed it.
            KillProc()
            BExTrace.WriteLine(ex)
            eException = ex
            Return False
        End Try
        ' eTrace gets whatever the trace reference holds after the refresh call.
        eTrace = lTraceReferenceString
        Return returnvalue = 1
    End Function

End Class
