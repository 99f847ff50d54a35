' Collects an inventory of the local BEx frontend and sends it to the SAP system only when a
' stored check date says a new run is due. CheckFrontend reads the last check date from the
' registry, decides whether to run, and stores today's date. It then fills one RSFEC table with
' rows from CheckBI and CheckOperatingSystem and hands it to RSFEC_DATA_WRITE for a single RFC
' call. CheckBI and GetFileVersionOCX find install directories through COM registrations and pass
' each file to GetFileVersion, which appends one row per file. Every row carries the same check
' date and host name, so the rows of one run belong together, and GetRegistryValue's Nothing for a
' missing key drives the fallback chains.
Imports dramevel.bi.et.Communication.RFC.RSFEC
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Net
Imports System.Diagnostics.FileVersionInfo

Public Class BExCheckFrontend

    ''' <summary>
    ''' Written into FILEVERSION in place of a version: FILE NOT FOUND when reading the file fails,
    ''' FILE NOT REGISTERED when no COM server path is found. These are instance fields, so they can
    ''' differ per object.
    ''' </summary>
    Public CHECK_ERROR_FILE_NOT_FOUND As String = "FILE NOT FOUND"
    Public CHECK_ERROR_FILE_NOT_REGISTERED As String = "FILE NOT REGISTERED"

    ''' <summary>
    ''' Codes stored in each row's TYPE column to tell file rows (FI) from the operating system row
    ''' (OS).
    ''' </summary>
    Public CHECK_TYPE_FILE As String = "FI"
    Public CHECK_TYPE_OPERATING_SYSTEM As String = "OS"
    Public CHECK_TYPE_CPU As String = "CP"
    Public CHECK_TYPE_MEMORY As String = "ME"
    Public CHECK_TYPE_DRIVES As String = "DR"

    ''' <summary>
    ''' Names CheckOperatingSystem puts at the start of the OS row when platform and version match.
    ''' </summary>
    Public CHECK_OS_WINDOWS_31 As String = "Windows 3.1"
    Public CHECK_OS_WINDOWS_95 As String = "Windows 95"
    Public CHECK_OS_WINDOWS_98 As String = "Windows 98"
    Public CHECK_OS_WINDOWS_NT As String = "Windows NT"
    Public CHECK_OS_WINDOWS_2000 As String = "Windows 2000"
    Public CHECK_OS_WINDOWS_XP As String = "Windows XP"

    ''' <summary>
    ''' Returns True when the inventory was collected and sent, or when any exception escapes, and
    ''' False when the stored date says no check is due.
    ''' </summary>
    Public Function CheckFrontend(ByVal sapConnection As BExSAPConnection) As Boolean

        Try
            ' Timing
            Dim l_tick As Long = DateTime.Now.Ticks

            ' The check date is kept per BW system, so each system connected to gets its own
            ' schedule.
            Dim strKeyName As String = "Software\\SAP\\BEx\\Frontend\\" + sapConnection.BWSystem
            ' Value name holding the last check date as yyyyMMdd text.
            Dim strSubKeyName As String = "CheckDate700"

            ' Read CheckDate-Registry key
            ' First try HKLM, this is the variant 1
            ' If it does not exist try HKCU, this is variant 2
            ' If this does not exist, perform the check
            Dim strCheckDate As String = GetRegistryValue(Registry.LocalMachine, strKeyName, strSubKeyName)

            ' HKCU is read only when HKLM has no such key or value, so a machine-wide date wins
            ' over a per-user one.
            If strCheckDate Is Nothing Then
                strCheckDate = GetRegistryValue(Registry.CurrentUser, strKeyName, strSubKeyName)
            End If

            ' If CheckDate is older than one week, perform check
            Dim dtmNow As DateTime = DateTime.Now
            Dim blnPerformCheck As Boolean = False
            ' No stored date anywhere means no check has been recorded for this system, so it runs
            ' now.
            If strCheckDate Is Nothing Then
                blnPerformCheck = True
            Else
                ' The stored text must be yyyyMMdd; a non-numeric or too short value makes Parse
                ' or Substring throw, and the outer handler then returns True.
                Dim iYear As Integer = Integer.Parse(strCheckDate.Substring(0, 4))
                Dim iMonth As Integer = Integer.Parse(strCheckDate.Substring(4, 2))
                ' The day is taken from the last two characters rather than from index 6.
                Dim iDay As Integer = Integer.Parse(strCheckDate.Substring(strCheckDate.Length - 2))

                ' Any change of month or year triggers a check; within the same month only a gap
                ' of more than 7 days does. Example: stored day 5, today day 13 gives 13 - 5 = 8 >
                ' 7, so it runs; today day 12 gives 7 and it does not; stored day 31 and today day
                ' 1 of the next month differ in month, so it runs after one day.
                If dtmNow.Day - iDay > 7 _
                    Or dtmNow.Month - iMonth >= 1 _
                    Or dtmNow.Month - iMonth < 0 _
                    Or dtmNow.Year - iYear >= 1 _
                    Or dtmNow.Year - iYear < 0 Then

                    blnPerformCheck = True
                End If

            End If

            ' If checkdate is set to 31.12.9999, do not perform check
            If strCheckDate = "99991231" Then
                ' 99991231 also passes the date rule above, because today's year minus 9999 is
                ' negative, so this override must come after it to switch the check off for the
                ' system.
                blnPerformCheck = False
            End If

            ' If not to perform check return (blnPerformCheck is FALSE)
            If Not blnPerformCheck Then
                ' Ticks count 100 ns units, so dividing by 1,000,000 logs tenths of a second:
                ' 25,000,000 elapsed ticks prints 25, that is 2.5 s.
                Trace.WriteLine("BExCheckFrontend.CheckFrontend: No Check performed (" + strCheckDate + ") " + ((DateTime.Now.Ticks - l_tick) / 1000000).ToString)
                Return blnPerformCheck
            End If

            ' If we do perform a check, we have to save the CheckDate key first
            strCheckDate = dtmNow.ToString("yyyyMMdd")


            ' Today's date is stored before any collection, so the next call sees it even if
            ' collection or the RFC call fails afterwards. The per-user write comes first and its
            ' errors are ignored.
            Try
                Dim key As Microsoft.Win32.RegistryKey
                ' CreateSubKey makes sure the key exists; it is closed at once and reopened with
                ' write access to set the value.
                Registry.CurrentUser.CreateSubKey(strKeyName).Close()
                key = Registry.CurrentUser.OpenSubKey(strKeyName, True)
                key.SetValue(strSubKeyName, strCheckDate)
                key.Close()
            Catch ex As Exception
                ' Do nothing
            End Try

            Try
                Dim key As Microsoft.Win32.RegistryKey
                ' The machine-wide write may be refused without admin rights; the error is ignored
                ' and the HKCU date stays.
                Registry.LocalMachine.CreateSubKey(strKeyName).Close()
                key = Registry.LocalMachine.OpenSubKey(strKeyName, True)
                ' OpenSubKey returns Nothing when the key cannot be opened, in which case nothing
                ' is written.
                If Not key Is Nothing Then
                    key.SetValue(strSubKeyName, strCheckDate)
                    key.Close()
                End If
            Catch ex As Exception
                ' Do nothing
            End Try

            ' Perform Check
            Dim itab As RSFEC.RSFECTable = Nothing

            ' One table collects every row of this run and is sent in a single RFC call.
            itab = New RSFEC.RSFECTable

            Dim hostName As String
            hostName = Net.Dns.GetHostName


            ' Fallback reads the default value of the ComputerName key; GetRegistryValue still
            ' gives Nothing if that key is missing.
            If hostName Is Nothing Then
                hostName = GetRegistryValue(Microsoft.Win32.Registry.LocalMachine, "SYSTEM\\CurrentControlSet\\Control\\ComputerName\\ComputerName", "")
            End If

            ' File rows are added first, then the single OS row, all stamped with the new date and
            ' the same host name.
            CheckBI(itab, strCheckDate, hostName)

            CheckOperatingSystem(itab, strCheckDate, hostName)

            ' Write itab to through RFC into SAP-Table
            RSFEC_DATA_WRITE(sapConnection, itab)

            Trace.WriteLine("BExCheckFrontend.CheckFrontend: Check performed " + ((DateTime.Now.Ticks - l_tick) / 1000000).ToString)

            ' Always True here, since only the perform path reaches this line.
            Return blnPerformCheck

        Catch ex As Exception
            ' Any failure above ends here, including a malformed stored date, an RFC error other
            ' than RfcException, or a file access error not caught in GetFileVersion.
            Trace.WriteLine("BExCheckFrontend.CheckFrontend: Exception: " + ex.ToString)
            ' In case of some error always perform the check
            Return True
        End Try

    End Function

    '*****************************
    Private Sub RSFEC_DATA_WRITE(ByRef sapConnection As BExSAPConnection, ByRef i_t_data As RSFEC.RSFECTable)

        ' Starts at -99 and is handed by reference to the RFC call, which may overwrite it.
        Dim l_rc As Integer = -99
        Dim adapter As RSFECrfc
        adapter = New RSFECrfc

        ' The adapter uses the caller's connection, so the rows go to the same BW system whose
        ' registry key holds the check date.
        adapter.SAPConnection = sapConnection

        ' Only RfcException is caught and traced, so CheckFrontend still returns True after an RFC
        ' failure; any other exception reaches CheckFrontend's handler.
        Try
            adapter.RSFEC_DATA_WRITE(l_rc, i_t_data)
        Catch ex As SAP.Connector.RfcException
            Trace.WriteLine("RSFEC_DATA_WRITE: " + ex.Message)
        End Try

    End Sub

    '*****************************
    Public Function GetFileVersion(ByVal strFileName As String, ByVal strFilePath As String, ByRef i_t_data As dramevel.bi.et.Communication.RSFEC.RSFECTable, ByVal strCheckDate As String, ByVal strHostName As String) As String

        ' Holds the version text, or the file length when the file has no version resource, or
        ' FILE NOT FOUND.
        Dim strFileVersion As String
        ' Size and date stay Nothing when the file cannot be read, so such rows carry only name,
        ' path and the error text.
        Dim strFileSize As String = Nothing
        Dim strFileDate As String = Nothing

        Try
            Dim fvi As System.Diagnostics.FileVersionInfo
            ' GetVersionInfo throws FileNotFoundException for a missing file, which is caught
            ' below.
            fvi = System.Diagnostics.FileVersionInfo.GetVersionInfo(strFilePath + "\" + strFileName)
            strFileVersion = fvi.FileVersion

            Dim fi As FileInfo

            ' A file without a version resource yields Nothing here; its byte length then stands
            ' in as the version, e.g. a 40960-byte file reports 40960 in both FILEVERSION and
            ' FILESIZE.
            If strFileVersion Is Nothing Then
                ' Use filesize instead
                fi = New FileInfo(strFilePath + "\" + strFileName)
                strFileVersion = fi.Length.ToString
                strFileSize = fi.Length.ToString
                ' CreationTime is turned into text in the current culture's format.
                strFileDate = fi.CreationTime.ToString
            Else
                ' Get filesize
                fi = New FileInfo(strFilePath + "\" + strFileName)
                strFileSize = fi.Length.ToString
                strFileDate = fi.CreationTime.ToString
            End If

        Catch ex As System.IO.FileNotFoundException
            ' Missing files and invalid paths both map to FILE NOT FOUND; other exceptions, such
            ' as access errors, propagate to the caller.
            strFileVersion = CHECK_ERROR_FILE_NOT_FOUND
        Catch ex As System.ArgumentException
            strFileVersion = CHECK_ERROR_FILE_NOT_FOUND
        End Try

        ' Build check_file itab
        Dim row As dramevel.bi.et.Communication.RSFEC.RSFEC
        ' A row is appended in every case that reaches here, found or not, so each requested file
        ' appears once in the table.
        row = New dramevel.bi.et.Communication.RSFEC.RSFEC

        row.CHECKDATE = strCheckDate
        row.HOSTNAME = strHostName
        row.TYPE = CHECK_TYPE_FILE
        row.FILENAME = strFileName
        row.FILEVERSION = strFileVersion
        row.FILESIZE = strFileSize
        row.FILEDATE = strFileDate
        ' The directory is stored as given, even when the file was not found.
        row.FILEPATH = strFilePath
        i_t_data.Add(row)

    End Function

    '*****************************
    Public Function GetFileVersionOCX(ByVal strFileName As String, ByVal strProcID As String, ByRef i_t_data As dramevel.bi.et.Communication.RSFEC.RSFECTable, ByVal strCheckDate As String, ByVal strHostName As String) As String

        ' Get ClassID for Excel.exe
        Dim strSubKey As String = strProcID + "\\CLSID"
        ' The versioned ProgID with .1 appended is tried only when the plain ProgID has no CLSID
        ' entry.
        Dim strSubKey_2 As String = strProcID + ".1\\CLSID"
        Dim strKey As String

        ' Stays Nothing unless a CLSID is found and one of its server keys has a default value.
        Dim strFilePath As String = Nothing

        ' Version 1 - (object is available live in local system, value is filled when object is created)
        strKey = GetRegistryValue(Registry.ClassesRoot, strSubKey, "")

        ' Version 2
        If strKey Is Nothing Then
            strKey = GetRegistryValue(Registry.ClassesRoot, strSubKey_2, "")
        End If

        ' The CLSID text, read from the default value of the ProgID's CLSID key, locates the
        ' server file under CLSID; InProcServer32 is tried first, then LocalServer32.
        If Not strKey Is Nothing Then
            ' Get ClassObject Filename
            Dim strSubSubKey As String = "CLSID\\" + strKey + "\\InProcServer32"
            Dim strSubSubKey_2 As String = "CLSID\\" + strKey + "\\LocalServer32"

            strFilePath = GetRegistryValue(Registry.ClassesRoot, strSubSubKey, "")
            If strFilePath Is Nothing Then
                strFilePath = GetRegistryValue(Registry.ClassesRoot, strSubSubKey_2, "")
            End If
        End If

        ' Without a CLSID or server path, a row with FILE NOT REGISTERED and no path, size or date
        ' is added and nothing else is looked up.
        If strKey Is Nothing Or strFilePath Is Nothing Then

            ' Build check_file itab
            Dim row As dramevel.bi.et.Communication.RSFEC.RSFEC
            row = New dramevel.bi.et.Communication.RSFEC.RSFEC

            row.CHECKDATE = strCheckDate
            row.HOSTNAME = strHostName
            row.TYPE = CHECK_TYPE_FILE
            row.FILENAME = strFileName
            row.FILEVERSION = CHECK_ERROR_FILE_NOT_REGISTERED
            i_t_data.Add(row)
            Exit Function
        End If

        If Not strFilePath Is Nothing Then
            Dim pos As Integer
            ' The registered value is cut at its last backslash to get the directory, dropping the
            ' server's file name and any trailing arguments: C:\Apps\EXCEL.EXE /automation becomes
            ' C:\Apps.
            pos = strFilePath.LastIndexOf("\")
            ' With no backslash the whole value is kept as the directory.
            If pos <> -1 Then
                strFilePath = strFilePath.Substring(0, pos)
            End If
            ' strFileName, not the registered file name, is looked up in that directory, so the
            ' two must match for a version to be found.
            GetFileVersion(strFileName, strFilePath, i_t_data, strCheckDate, strHostName)
        End If

    End Function

    '*****************************
    Public Function CheckBI(ByRef i_t_data As dramevel.bi.et.Communication.RSFEC.RSFECTable, ByVal strCheckDate As String, ByVal strHostName As String) As Boolean

        ' Get ClassID for WAD
        Dim strSubKey As String = "ZALTARIX.WADMXBrowser1\\CLSID"
        Dim strKey As String
        ' The WAD control's directory, used for every file below except excel.exe and
        ' BExAnalyzer.xla; it stays Nothing when the control is not registered, and each file is
        ' then looked up with that Nothing path.
        Dim strFilePath As String = Nothing
        ' Separate directory from the default value of the analyzer's path key, used only for
        ' BExAnalyzer.xla.
        Dim strFilePath_xla As String

        ' Resolves the WAD browser control's ProgID to its CLSID, the same registry route
        ' GetFileVersionOCX takes.
        strKey = GetRegistryValue(Registry.ClassesRoot, strSubKey, "")

        If Not strKey Is Nothing Then
            ' Get ClassObject Filename
            Dim strSubSubKey As String = "CLSID\\" + strKey + "\\InProcServer32"
            Dim strSubSubKey_2 As String = "CLSID\\" + strKey + "\\LocalServer32"

            ' InProcServer32 is preferred; LocalServer32 is the fallback for out-of-process
            ' servers.
            strFilePath = GetRegistryValue(Registry.ClassesRoot, strSubSubKey, "")
            If strFilePath Is Nothing Then
                strFilePath = GetRegistryValue(Registry.ClassesRoot, strSubSubKey_2, "")
            End If

            If Not strFilePath Is Nothing Then
                Dim pos As Integer
                ' The server's file name is cut off, leaving the directory in which the other
                ' frontend files are looked up.
                pos = strFilePath.LastIndexOf("\")
                If pos <> -1 Then
                    strFilePath = strFilePath.Substring(0, pos)
                End If
            End If

        End If

        ' Get path for excel addin
        strFilePath_xla = GetRegistryValue(Registry.ClassesRoot, "SAP.BusinessExplorer.Analyzer\\path", "")

        ' MS Excel uses excel.application format without .1 at the end
        GetFileVersionOCX("excel.exe", "Excel.Application", i_t_data, strCheckDate, strHostName)

        'AxInterop.SHDocVw.dll
        GetFileVersion("AxInterop.SHDocVw.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExAddin.dll
        GetFileVersion("BExAddin.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExAnalyzer.exe
        GetFileVersion("BExAnalyzer.exe", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExAnalyzer.xla
        GetFileVersion("BExAnalyzer.xla", strFilePath_xla, i_t_data, strCheckDate, strHostName)

        'BExApi.dll
        GetFileVersion("BExApi.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExCAControls.dll
        GetFileVersion("BExCAControls.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExCommon.dll
        GetFileVersion("BExCommon.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExCommunication.dll
        GetFileVersion("BExCommunication.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExControls.dll
        GetFileVersion("BExControls.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExControls2.dll
        GetFileVersion("BExControls2.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExDialogOpenSave.dll
        GetFileVersion("BExDialogOpenSave.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExDiffViewer.dll
        GetFileVersion("BExDiffViewer.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExFormulaParser.dll
        GetFileVersion("BExFormulaParser.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExGeneratedAll.dll
        GetFileVersion("BExGeneratedAll.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExInstaller.exe
        GetFileVersion("BExInstaller.exe", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExMailTrace.dll
        GetFileVersion("BExMailTrace.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExOpenSaveServices.dll
        GetFileVersion("BExOpenSaveServices.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExQueryDesigner.dll
        GetFileVersion("BExQueryDesigner.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExQueryDesignerFormulaParser.dll
        GetFileVersion("BExQueryDesignerFormulaParser.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExQueryDesignerStarter.exe
        GetFileVersion("BExQueryDesignerStarter.exe", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExRDRuler.dll
        GetFileVersion("BExRDRuler.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExReplayController.dll
        GetFileVersion("BExReplayController.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExReportDesigner.dll
        GetFileVersion("BExReportDesigner.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExReportDesignerStarter.exe
        GetFileVersion("BExReportDesignerStarter.exe", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExSelectorAPI.dll
        GetFileVersion("BExSelectorAPI.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExSelectorDialog.dll
        GetFileVersion("BExSelectorDialog.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExSharedImageList.dll
        GetFileVersion("BExSharedImageList.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExThemes.dll
        GetFileVersion("BExThemes.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExVariableScreen.dll
        GetFileVersion("BExVariableScreen.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExWebApplicationDesigner.exe
        GetFileVersion("BExWebApplicationDesigner.exe", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExXMLControls.dll
        GetFileVersion("BExXMLControls.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'BExXMLServices.dll
        GetFileVersion("BExXMLServices.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'Interop.MSXML2.dll
        GetFileVersion("Interop.MSXML2.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'Interop.SAPLogonCtrl.dll
        GetFileVersion("Interop.SAPLogonCtrl.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'Interop.SHDocVw.dll
        GetFileVersion("Interop.SHDocVw.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'SAP.Connector.dll
        GetFileVersion("SAP.Connector.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'SAP.Connector.Rfc.dll
        GetFileVersion("SAP.Connector.Rfc.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'sapbwwmd.ocx
        GetFileVersion("sapbwwmd.ocx", strFilePath, i_t_data, strCheckDate, strHostName)

        'ZALTARIX.dll
        GetFileVersion("ZALTARIX.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADBackendServices.dll
        GetFileVersion("WADBackendServices.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADBExData.dll
        GetFileVersion("WADBExData.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADBISPParse.dll
        GetFileVersion("WADBISPParse.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADChartControlHost.dll
        GetFileVersion("WADChartControlHost.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADConst.dll
        GetFileVersion("WADConst.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADControllib.dll
        GetFileVersion("WADControllib.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADConversion.dll
        GetFileVersion("WADConversion.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADHTMLEditHost.dll
        GetFileVersion("WADHTMLEditHost.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADHTMLEditing.dll
        GetFileVersion("WADHTMLEditing.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADLowLevelServices.dll
        GetFileVersion("WADLowLevelServices.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADMain.dll
        GetFileVersion("WADMain.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADMapControlHost.dll
        GetFileVersion("WADMapControlHost.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADMetadataGeneration.dll
        GetFileVersion("WADMetadataGeneration.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADMXHTML.dll
        GetFileVersion("WADMXHTML.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADPageobjects.dll
        GetFileVersion("WADPageobjects.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADPropertiesctl.dll
        GetFileVersion("WADPropertiesctl.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADRDHost.dll
        GetFileVersion("WADRDHost.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADRDLoader.dll
        GetFileVersion("WADRDLoader.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADRTFIntellisense.dll
        GetFileVersion("WADRTFIntellisense.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADRTFIsRegEx.dll
        GetFileVersion("WADRTFIsRegEx.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADServices.dll
        GetFileVersion("WADServices.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADSnapShots.dll
        GetFileVersion("WADSnapShots.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADStyleSheetServices.dll
        GetFileVersion("WADStyleSheetServices.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADTagLocator.dll
        GetFileVersion("WADTagLocator.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADTokenSearch.dll
        GetFileVersion("WADTokenSearch.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'WADWizTemplate.dll
        GetFileVersion("WADWizTemplate.dll", strFilePath, i_t_data, strCheckDate, strHostName)

        'sapbexc700.xla
        GetFileVersion("sapbexc700.xla", strFilePath, i_t_data, strCheckDate, strHostName)

    End Function

    '*****************************
    Public Function CheckOperatingSystem(ByRef i_t_data As dramevel.bi.et.Communication.RSFEC.RSFECTable, ByVal strCheckDate As String, ByVal strHostName As String) As Boolean

        Dim strOS As String = Nothing
        Dim strVersion As String
        Dim strDrives As String = Nothing

        ' Each branch tests the platform and, except for Win32S, the major or minor version; the
        ' tests do not overlap, so at most one name matches.
        If Environment.OSVersion.Platform = PlatformID.Win32S Then
            ' Windows 3.1
            strOS = CHECK_OS_WINDOWS_31
        ElseIf Environment.OSVersion.Platform = PlatformID.Win32Windows And Environment.OSVersion.Version.Minor = 0 Then
            ' Windows 95
            strOS = CHECK_OS_WINDOWS_95
        ElseIf Environment.OSVersion.Platform = PlatformID.Win32Windows And Environment.OSVersion.Version.Minor > 0 Then
            ' Windows 98
            strOS = CHECK_OS_WINDOWS_98
        ElseIf Environment.OSVersion.Platform = PlatformID.Win32NT And Environment.OSVersion.Version.Major = 4 Then
            ' Windows NT
            strOS = CHECK_OS_WINDOWS_NT
        ElseIf Environment.OSVersion.Platform = PlatformID.Win32NT And Environment.OSVersion.Version.Major = 5 And Environment.OSVersion.Version.Minor = 0 Then
            ' Windows 2000
            strOS = CHECK_OS_WINDOWS_2000
        ElseIf Environment.OSVersion.Platform = PlatformID.Win32NT And Environment.OSVersion.Version.Major = 5 And Environment.OSVersion.Version.Minor = 1 Then
            ' Windows XP
            strOS = CHECK_OS_WINDOWS_XP
        Else
            ' Any other version, e.g. NT 6.0, falls back to the PlatformID name, so such systems
            ' are reported as Win32NT.
            strOS = Environment.OSVersion.Platform.ToString
        End If

        ' Two spaces separate minor and build: version 5.1 build 2600 gives 5.1  2600.
        strVersion = Environment.OSVersion.Version.Major.ToString + "." + Environment.OSVersion.Version.Minor.ToString + "  " + Environment.OSVersion.Version.Build.ToString

        ' Build check_file itab
        Dim row As dramevel.bi.et.Communication.RSFEC.RSFEC
        row = New dramevel.bi.et.Communication.RSFEC.RSFEC

        row.CHECKDATE = strCheckDate
        row.HOSTNAME = strHostName
        row.TYPE = CHECK_TYPE_OPERATING_SYSTEM
        ' The OS row reuses the FILEPATH column for name and version joined by three spaces, e.g.
        ' Windows XP   5.1  2600, followed by three more spaces and strDrives.
        row.FILEPATH = strOS + "   " + strVersion + "   " + strDrives

        i_t_data.Add(row)
    End Function

    '*****************************
    Public Function GetRegistryValue(ByVal registryArea As RegistryKey, ByVal strKeyName As String, ByVal strSubKeyName As String) As String
        ' Missing keys give Nothing, which CheckFrontend, GetFileVersionOCX and CheckBI test to
        ' try their next lookup.
        Return GetRegistryValue(registryArea, strKeyName, strSubKeyName, Nothing)
    End Function

    '*****************************
    Public Function GetRegistryValue(ByVal registryArea As RegistryKey, ByVal strKeyName As String, ByVal strSubKeyName As String, ByVal strDefault As String) As String

        ' Opened read-only; an empty strSubKeyName reads the key's default value, which the COM
        ' lookups rely on.
        Dim key As Microsoft.Win32.RegistryKey = registryArea.OpenSubKey(strKeyName, False)

        If key Is Nothing Then
            ' The default is returned only for a missing key; an existing key without the named
            ' value yields Nothing from CStr instead, and non-string values such as a DWORD 1 come
            ' back as the text 1.
            Return strDefault
        End If

        ' Get value and return it
        GetRegistryValue = CStr(key.GetValue(strSubKeyName))
        key.Close()

    End Function

End Class
