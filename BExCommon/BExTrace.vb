' Static tracing facility built on System.Diagnostics.Trace and three TraceSwitch objects.
' OpenTrace reads a level from environment variables and picks a directory. It then opens a .trc
' file listener and writes a header with assembly, system, folder and culture details. Most write
' overloads end in Write or WriteLine with a TraceLevel, which check TrcApp.Level and put a timing
' column (#P;) and a thread column (#T:) before each new line. Shared state carries between calls:
' msIsHead records whether the next text starts a line, and mLast, mStart and mHold hold timing.
' Text written on a thread without a running message loop waits in a synchronized queue until a
' message-loop thread writes or the process exits.
Imports System.Environment
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

Public Class BExTrace
    ''' <summary>
    ''' Joined to the application prefix to form the default environment key and the default file
    ''' prefix; "XLA" gives BEXTRACE_XLA.
    ''' </summary>
    Protected Const cBEXTRACE_PREFIX As String = "BEXTRACE_"
    ''' <summary>
    ''' Names the environment variable holding the trace directory; when it is unset, OpenTrace
    ''' falls back to the temp path.
    ''' </summary>
    Protected Const cBEXTRACE_DIR As String = "BEXTRACE_DIR"
    ''' <summary>
    ''' Environment variable whose value sets TrcAppPerf in OpenTrace, read only when that switch is
    ''' still Off after configuration.
    ''' </summary>
    Protected Const cBEXTRACE_PERFORMANCE As String = "BEXTRACE_PERFORMANCE"
    ''' <summary>
    ''' Environment variable whose presence alone, with any value, turns on reproducible output.
    ''' </summary>
    Protected Const cBEXTRACE_REPRODUCE As String = "BEXTRACE_REPRODUCE"
    ''' <summary>
    ''' Main switch; the level checks in the write methods compare against TrcApp.Level. TraceSwitch
    ''' takes its starting level from the application configuration entry named "Application".
    ''' </summary>
    Public Shared TrcApp As TraceSwitch = New TraceSwitch("Application", "Trace for Application")
    Public Shared SyncTrcApp As New Object()
    ''' <summary>
    ''' Controls only the #P; timing column added by AddPerfInfo, which appears when this switch is
    ''' at Info or above.
    ''' </summary>
    Public Shared TrcAppPerf As TraceSwitch = New TraceSwitch("ApplicationPerformance", "Trace for ApplicationPerformance")
    Public Shared TrcBatch As TraceSwitch = New TraceSwitch("Batch", "Trace for Batch Operation")
    ''' <summary>
    ''' Overwritten by OpenTrace with its first argument; keeps this default until then.
    ''' </summary>
    Public Shared APPPrefix As String = "BEXUNKNOWN"

    ''' <summary>
    ''' Walks the listener collection from the newest entry back. It returns the file name of the
    ''' first listener whose writer is a StreamWriter over a FileStream, flushing it first so the
    ''' file on disk is current. Other listener kinds throw InvalidCastException and are skipped.
    ''' Any other exception ends the search, and Nothing is returned when no file listener is found.
    ''' </summary>
    Public Shared ReadOnly Property GetTraceFileName() As String
        Get
            Dim lIdx As Integer
            Dim lListener As TraceListener
            Dim lStream As Stream
            Dim lName As String
            Dim lTwtl As TextWriterTraceListener
            Try
                SyncLock TrcApp
                    For lIdx = System.Diagnostics.Trace.Listeners.Count - 1 To 0 Step -1
                        lListener = System.Diagnostics.Trace.Listeners(lIdx)
                        Try
                            ' CType on an unrelated listener type throws instead of yielding
                            ' Nothing, and the inner Catch relies on that to move on to the next
                            ' index.
                            lTwtl = CType(lListener, TextWriterTraceListener)
                            lStream = CType(lTwtl.Writer, StreamWriter).BaseStream
                            lName = CType(lStream, FileStream).Name
                            If Not lName Is Nothing AndAlso lName.Length > 0 Then
                                lTwtl.Flush()
                                Return lName
                            End If
                        Catch ex As InvalidCastException
                        End Try
                    Next
                End SyncLock
            Catch ex As Exception
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Backing flag for reproducible mode; the readers in this class use the field directly, and
    ''' the property is only used to set it.
    ''' </summary>
    Private Shared sReproducibleTrace As Boolean = False
    Private Shared Property ReproducibleTrace() As Boolean
        Get
            Return sReproducibleTrace
        End Get
        Set(ByVal value As Boolean)
            sReproducibleTrace = value
        End Set
    End Property
    ''' <summary>
    ''' Short form: with prefix "XLA" it reads the environment variable BEXTRACE_XLA and names files
    ''' starting with bextrace_xla_.
    ''' </summary>
    Public Shared Sub OpenTrace(ByVal iAPPPrefix As String, Optional ByVal level As TraceLevel = TraceLevel.Off)
        OpenTrace(iAPPPrefix, cBEXTRACE_PREFIX + iAPPPrefix, cBEXTRACE_PREFIX + iAPPPrefix, level)
    End Sub
    ''' <summary>
    ''' Resolves level, directory and listener in this order. An environment value above 0 wins, the
    ''' level argument is used when the variable is absent, and an explicit 0 or unreadable value
    ''' leaves TrcApp at its configured level. The file is opened only if TrcApp or TrcAppPerf then
    ''' traces errors, and the header follows.
    ''' </summary>
    Public Shared Sub OpenTrace(ByVal iAPPPrefix As String, ByVal lEnvStringKey As String, ByVal iFilePrefix As String, Optional ByVal level As TraceLevel = TraceLevel.Off)
        Dim lTraceDir As String
        Dim lLevel As Integer = 0
        APPPrefix = iAPPPrefix
        lLevel = GetTraceLevelFromEnvironment(lEnvStringKey)
        ' An absent variable together with an Off argument means no tracing was requested, so no
        ' directory is looked up and no file is created; APPPrefix is already stored.
        If (lLevel = -1) AndAlso (level = TraceLevel.Off) Then Exit Sub
        Try
            ' A missing variable yields Nothing rather than an exception, so the check below
            ' supplies the temp-path fallback in that case too.
            lTraceDir = GetEnvironmentVariable(cBEXTRACE_DIR)
        Catch ex As Exception
            lTraceDir = Path.GetTempPath
        End Try
        If IsNothing(lTraceDir) Then lTraceDir = Path.GetTempPath
        If IsNothing(lTraceDir) Then Exit Sub
        ' Separators are normalized and a trailing one is added because OpenTraceListener joins
        ' directory and file name by plain concatenation; "C:/trc" becomes "C:\trc\".
        lTraceDir = lTraceDir.Replace(Path.AltDirectorySeparatorChar, Path.DirectorySeparatorChar)
        If Not lTraceDir.EndsWith(CStr(Path.DirectorySeparatorChar)) Then lTraceDir &= Path.DirectorySeparatorChar
        ' Examples: BEXTRACE_XLA=2 sets Warning. BEXTRACE_XLA=on returns 3, which the integer
        ' overload maps to Verbose. An unset BEXTRACE_XLA with level Error passes Error to the
        ' TraceLevel overload unchanged.
        If (lLevel > 0) Then
            SetTraceLevel(lLevel)
        ElseIf lLevel = -1 Then
            SetTraceLevel(level)
        End If
        ' TraceError is true for any level other than Off, so a listener is opened whenever either
        ' switch is active.
        If TrcApp.TraceError OrElse TrcAppPerf.TraceError Then
            OpenTraceListener(iFilePrefix, lTraceDir)
            If (-1 <> GetTraceLevelFromEnvironment(cBEXTRACE_REPRODUCE)) Then
                ReproducibleTrace = True
            End If

            ' An absent BEXTRACE_PERFORMANCE gives -1, which the integer mapping turns into Off,
            ' so the switch stays Off.
            If (TrcAppPerf.Level = TraceLevel.Off) Then SetTraceLevel(TrcAppPerf, GetTraceLevelFromEnvironment(cBEXTRACE_PERFORMANCE))
            ' The header comes after the listener and the reproducible flag, so both its
            ' destination and its content follow this run's settings.
            OutputTraceHead()
        End If

    End Sub
    ''' <summary>
    ''' Adds a file listener named &lt;lower-case prefix&gt;_&lt;yyyyMMdd&gt;_&lt;hhmm&gt;.trc and
    ''' retries until one is added or the counter passes 100. Tries 1 and 2 use the plain name; from
    ''' try 3 the counter is appended, giving ..._&lt;hhmm&gt;3.trc, ..._&lt;hhmm&gt;4.trc. Tries 1
    ''' to 20 use iDirRoot, 21 to 40 the temp path, 41 to 45 the root of drive C, and 46 to 100 the
    ''' directory from BExFileServices.SafeTerminalServerUserDirectory.
    ''' </summary>
    Public Shared Sub OpenTraceListener(ByVal iFilepref As String, ByVal iDirRoot As String)
        Dim lCnt As Integer
        Dim lFilepref As String = iFilepref.ToLower
        ' "hh" is the 12-hour clock with no AM/PM marker, so runs twelve hours apart produce the
        ' same time part.
        lFilepref += "_" + DateTime.Now.ToString("yyyyMMdd_hhmm")
        Dim fopen As Boolean = False
        Dim twtl As TextWriterTraceListener
        ' With AutoFlush on, each Trace write reaches the file at once rather than waiting for an
        ' explicit Flush.
        System.Diagnostics.Trace.AutoFlush = True
        ' lCnt starts at 0 and is 1 on the first pass; the increment below runs after each try, so
        ' the directory switches apply from tries 21, 41 and 46.
        lCnt = lCnt + 1
        While (Not fopen)

            Try
                If (lCnt > 2) Then
                    twtl = New TextWriterTraceListener(iDirRoot + lFilepref + lCnt.ToString + ".trc")
                    System.Diagnostics.Trace.Listeners.Add(twtl)
                Else
                    System.Diagnostics.Trace.Listeners.Add(New TextWriterTraceListener(iDirRoot + lFilepref + ".trc"))
                End If
                fopen = True
            Catch e As Exception
                fopen = False
            End Try

            lCnt = lCnt + 1

            ' Each directory gets about twenty attempts, then the search moves on to the temp
            ' folder while the counter keeps running.
            If lCnt = 21 Then
                iDirRoot = Path.GetTempPath
            End If

            If lCnt = 41 Then
                iDirRoot = "c:\"
            End If

            If lCnt = 46 Then
                iDirRoot = BExFileServices.SafeTerminalServerUserDirectory()
            End If

            ' After try 100 the loop ends whether or not a listener was added; the user sees a
            ' message box, and the WriteLine reaches only listeners already present.
            If lCnt > 100 Then
                MsgBox("Unable to open Trace File")
                WriteLine("Searching for Trace File directory abandoned")
                fopen = True
            End If
        End While
    End Sub
    ''' <summary>
    ''' Builds the same sections as the trace header into one string, whatever the switch levels or
    ''' reproducible mode.
    ''' </summary>
    Public Shared Function SystemInformationComplete() As String
        Dim ls As New System.Text.StringBuilder
        ls.Append(GetAssemblyInfoString)
        ls.Append(GetSystemInfo)
        ls.Append(GetLocalizationInfo)
        ls.Append(GetSystemDirectoryInfo)
        Return ls.ToString
    End Function
    ''' <summary>
    ''' Writes the header through Write, so it appears only when TrcApp is at Info or above.
    ''' Reproducible mode keeps just the program-start line. Otherwise Verbose replaces the short
    ''' culture section with the full one, which begins with the same current-thread rows and then
    ''' lists the system's cultures.
    ''' </summary>
    Public Shared Sub OutputTraceHead()
        OutputAssemblyInfoStart()
        If Not sReproducibleTrace Then
            OutputSystemInfo()
            OutputSystemDirectoryInfo()
            If TrcApp.TraceVerbose Then
                OutputLocalizationSystemInfoVeryFull()
            Else
                OutputLocalizationInfo()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any exception gives an empty string, so SystemInformationComplete still collects the other
    ''' sections. Setting msIsHead makes the next trace write start a fresh prefixed line.
    ''' </summary>
    Private Shared Function GetAssemblyInfoString() As String
        Dim ls As New Text.StringBuilder
        Try
            ls.Append("Information at: " + DateTime.Now.ToLongDateString + " " + DateTime.Now.ToLongTimeString + vbNewLine)
            ls.Append("-----Application-----" + vbNewLine)
            ls.Append(GetAssemblyInfoString(GetEntryAssemblySafe))
            ls.Append("-----TraceDLL:-----" + vbNewLine)
            ls.Append(GetAssemblyInfoString(System.Reflection.Assembly.GetExecutingAssembly))
            msIsHead = True
            Return ls.ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' In reproducible mode only the entry assembly's simple name is written, without time, path or
    ''' version, so the start line is the same from run to run.
    ''' </summary>
    Private Shared Sub OutputAssemblyInfoStart()
        Try
            If sReproducibleTrace Then
                Write("-----" + vbLf)
                Write("Start of Program " + GetEntryAssemblySafe.GetName.Name + vbNewLine)
                Exit Sub
            End If
            Write("-----" + vbLf)
            Write("Start of Program at " + DateTime.Now.ToLongDateString + " " + DateTime.Now.ToLongTimeString)
            Write("-----Application:" + vbLf)
            OutputAssemblyInfo(GetEntryAssemblySafe)
            Write("-----TraceDLL:" + vbLf)
            OutputAssemblyInfo(System.Reflection.Assembly.GetExecutingAssembly)
            Write("-----" + vbLf)
            msIsHead = True
        Catch ex As Exception
        End Try
    End Sub
    Private Shared Sub OutputSystemInfo()
        Write(GetSystemInfo)
    End Sub
    Private Shared Sub OutputSystemDirectoryInfo()
        Write(GetSystemDirectoryInfo)
    End Sub
    ''' <summary>
    ''' Lists each Environment.SpecialFolder value as Name=path. A folder that throws records the
    ''' exception message in place of its path instead of ending the list.
    ''' </summary>
    Private Shared Function GetSystemDirectoryInfo() As String
        Dim ls As New Text.StringBuilder
        ls.Append("-----System Directory Information " + vbNewLine)
        Dim lEnumVal As Integer
        Dim lSF As Environment.SpecialFolder
        For Each lEnumVal In [Enum].GetValues(GetType(Environment.SpecialFolder))
            lSF = CType(lEnumVal, Environment.SpecialFolder)
            ls.Append(lSF.ToString + "=")
            Try
                ls.Append(GetFolderPath(lSF) + vbNewLine)
            Catch ex As Exception
                ls.Append("Not available " + ex.Message + vbNewLine)
            End Try
        Next
        ls.Append("Derived information: ")
        ls.Append("Safe (Terminal Server) User Directory= " + BExFileServices.SafeTerminalServerUserDirectory + vbNewLine)

        Try
            ls.Append("Homedrive=" + GetEnvironmentVariable("HOMEDRIVE") + vbNewLine)
        Catch ex As Exception
            ls.Append("Homedrive not available " + ex.Message + vbNewLine)
        End Try
        Return ls.ToString
    End Function
    Private Shared Sub OutputLocalizationInfo()
        Write(GetLocalizationInfo)
    End Sub
    Private Shared Sub OutputLocalizationSystemInfoVeryFull()
        Write(GetLocalizationSystemInfoFull)
    End Sub
    ''' <summary>
    ''' Each property sits in its own Try, so one that throws is replaced by its message while the
    ''' remaining lines are still collected.
    ''' </summary>
    Private Shared Function GetSystemInfo() As String
        Dim ls As String = "-----System Information " + vbNewLine

        Try
            ls = ls + "Environment.OSVersion=" + OSVersion.ToString + vbNewLine
        Catch ex As Exception
            ls = ls + "Environment.OSVersion not available" + ex.Message + vbNewLine
        End Try
        Try
            ls = ls + "Environment.Version=" + Environment.Version.ToString + vbNewLine
        Catch ex As Exception
            ls = ls + "Environment.Version not available" + ex.Message + vbNewLine
        End Try
        Try
            ls = ls + "Environment.MachineName=" + MachineName + vbNewLine
        Catch ex As Exception
            ls = ls + "Environment.MachineName not available" + ex.Message + vbNewLine
        End Try
        Try
            ls = ls + "Environment.SystemDirectory=" + SystemDirectory + vbNewLine
        Catch ex As Exception
            ls = ls + "SystemDir not available" + ex.Message + vbNewLine
        End Try
        Try
            ls = ls + "Environment.UserDomainName=" + UserDomainName + vbNewLine
        Catch ex As Exception
            ls = ls + "Environment.UserDomainName not available" + ex.Message + vbNewLine
        End Try
        Try
            ls = ls + "Environment.UserName=" + UserName + vbNewLine
        Catch ex As Exception
            ls = ls + "Environment.UserName not available" + ex.Message + vbNewLine
        End Try
        Try
            ls = ls + "Environment.UserInteractive=" + UserInteractive.ToString + vbNewLine
        Catch ex As Exception
            ls = ls + "Environment.UserInteractive not available" + ex.Message + vbNewLine
        End Try
        Try
            ls = ls + "TerminalServer= " + BExFileServices.IsTerminalServer.ToString + vbNewLine
        Catch ex As Exception
            ls = ls + "TerminalServer not available" + ex.Message + vbNewLine
        End Try
        Return ls
    End Function
    ''' <summary>
    ''' Produces a header row followed by the current culture and UI culture rows in the fixed-width
    ''' layout of LCIDLine.
    ''' </summary>
    Private Shared Function GetLocalizationInfo() As String
        Dim ci As CultureInfo
        Dim ls As New IO.StringWriter

        ls.Write("-----Localization Information (Current Thread) " + vbNewLine)
        LCIDLine(ls, Nothing, True)
        ls.WriteLine("CurrentCulture:")
        ci = System.Threading.Thread.CurrentThread.CurrentCulture
        LCIDLine(ls, ci, False)
        ci = System.Threading.Thread.CurrentThread.CurrentUICulture
        ls.WriteLine("CurrentUICulture:")
        LCIDLine(ls, ci)
        Return ls.GetStringBuilder.ToString
    End Function
    ''' <summary>
    ''' With iHead the column header is written and ci is ignored; otherwise ci must be set. Columns
    ''' are left-aligned to widths matching the header, e.g. LCID 1033 prints as "1033  " then "
    ''' 0x409   ", and a culture name shorter than 7 characters is padded with spaces.
    ''' </summary>
    Private Shared Sub LCIDLine(ByVal ls As StringWriter, ByVal ci As CultureInfo, Optional ByVal iHead As Boolean = False)
        If iHead Then
            ls.Write("LCID   0xLCID  CULTURE ISO ISO WIN DISPLAYNAME                              ENGLISHNAME  ISNEUT" + vbNewLine)
        Else
            ls.Write("{0,-6:d}", ci.LCID)
            ls.Write(" 0x{0,-6:X}", ci.LCID)
            ls.Write(" {0,-7}", ci.Name)
            ls.Write(" {0,-3}", ci.TwoLetterISOLanguageName)
            ls.Write(" {0,-3}", ci.ThreeLetterISOLanguageName)
            ls.Write(" {0,-3}", ci.ThreeLetterWindowsLanguageName)
            ls.Write(" {0,-40}", ci.DisplayName)
            ls.Write(" {0,-40}", ci.EnglishName)
            ls.WriteLine(" {0,-5}", ci.IsNeutralCulture.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Starts with the current-thread section, then lists all, neutral, installed Win32 and
    ''' specific cultures, each under its own title and header row.
    ''' </summary>
    Private Shared Function GetLocalizationSystemInfoFull() As String
        Dim ci As CultureInfo
        Dim ls As New IO.StringWriter
        ls.Write(GetLocalizationInfo())
        ls.Write("-----Localization System Information " + vbNewLine)
        LCIDLine(ls, Nothing, True)
        ls.WriteLine("All")
        LCIDLine(ls, Nothing, True)
        For Each ci In CultureInfo.GetCultures(CultureTypes.AllCultures)
            LCIDLine(ls, ci)
        Next
        ls.WriteLine("Neutral")
        LCIDLine(ls, Nothing, True)
        For Each ci In CultureInfo.GetCultures(CultureTypes.NeutralCultures)
            LCIDLine(ls, ci)
        Next
        ls.WriteLine("Win32")
        LCIDLine(ls, Nothing, True)
        For Each ci In CultureInfo.GetCultures(CultureTypes.InstalledWin32Cultures)
            LCIDLine(ls, ci)
        Next
        ls.WriteLine("Specific")
        LCIDLine(ls, Nothing, True)
        For Each ci In CultureInfo.GetCultures(CultureTypes.SpecificCultures)
            LCIDLine(ls, ci)
        Next
        Return ls.GetStringBuilder.ToString
    End Function
    Public Shared Function GetEntryAssemblyInfoString() As String
        Return GetEntryAssemblySafe.FullName
    End Function
    ''' <summary>
    ''' GetEntryAssembly returns Nothing when the process was not started from a managed executable,
    ''' e.g. under an unmanaged host. This library's own assembly is returned instead, and the
    ''' fallback is noted in the trace.
    ''' </summary>
    Public Shared Function GetEntryAssemblySafe() As System.Reflection.Assembly
        Dim theAsm As Assembly
        theAsm = System.Reflection.Assembly.GetEntryAssembly
        If Not IsNothing(theAsm) Then Return theAsm
        WriteLine("Fallback: Entry Assembly not determined ? COM? fallback executing: ")
        Return System.Reflection.Assembly.GetExecutingAssembly
    End Function
    ''' <summary>
    ''' Reads the file version resource of the entry assembly's file, which can differ from the
    ''' assembly version that GetEntryAssemblyAssemblyVersion returns.
    ''' </summary>
    Public Shared Function GetEntryAssemblyFileVersion() As String
        Return System.Diagnostics.FileVersionInfo.GetVersionInfo(GetEntryAssemblySafe.Location).FileVersion
    End Function
    Private Shared Function GetEntryAssemblyAssemblyVersion() As String
        Return GetEntryAssemblySafe.GetName.Version.ToString
    End Function
    ''' <summary>
    ''' Any failure is swallowed, so a header section that cannot be built never stops startup.
    ''' </summary>
    Private Shared Sub OutputAssemblyInfo(ByVal iAssembly As Assembly)
        Try
            If Not iAssembly Is Nothing Then
                Write(GetAssemblyInfoString(iAssembly))
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns an empty string for Nothing. Any failure becomes a line starting with "--" that
    ''' holds the exception text, so the header records the problem instead of throwing.
    ''' </summary>
    Private Shared Function GetAssemblyInfoString(ByVal iAssembly As Assembly) As String
        Try
            Dim ls As New System.Text.StringBuilder(100)
            If Not iAssembly Is Nothing Then
                ls.Append("Assembly.FullName    =" + vbTab + iAssembly.FullName + vbNewLine)
                ls.Append("Assembly.Path        =" + vbTab + System.Diagnostics.FileVersionInfo.GetVersionInfo(iAssembly.Location).FileName + vbNewLine)
                ls.Append("Assembly.FileVersion =" + vbTab + System.Diagnostics.FileVersionInfo.GetVersionInfo(iAssembly.Location).FileVersion + vbNewLine)
            End If
            Return ls.ToString
        Catch ex As Exception
            Return "--" + ex.ToString + vbNewLine
        End Try
    End Function
    ''' <summary>
    ''' Logs the requested level, sets it on TrcApp, then logs the result. The first line is checked
    ''' against the old level and the second against the new, so going from Off to Verbose shows
    ''' only the second line.
    ''' </summary>
    Public Shared Sub SetTraceLevel(ByVal iLevel As TraceLevel)
        WriteLine("Tracelevel is set : " + iLevel.ToString)
        TrcApp.Level = iLevel
        WriteLine("Tracelevel altered : " + TrcApp.Level.ToString)
    End Sub
    Public Shared Sub SetTraceLevel(ByVal iLevel As Integer)
        SetTraceLevel(TrcApp, iLevel)
    End Sub
    ''' <summary>
    ''' Maps the number: 0 is Off, 1 Error, 2 Warning, 3 and 4 both Verbose, and anything else,
    ''' including -1, is Off. TraceLevel.Info cannot be reached through this overload.
    ''' </summary>
    Private Shared Sub SetTraceLevel(ByVal iSw As TraceSwitch, ByVal iLevel As Integer)
        WriteLine("Tracelevel of " & iSw.DisplayName & " is set to : " & CStr(iLevel))
        Select Case iLevel
            Case 0
                iSw.Level = TraceLevel.Off
            Case 1
                iSw.Level = TraceLevel.Error
            Case 2
                iSw.Level = TraceLevel.Warning
            Case 3
                iSw.Level = TraceLevel.Verbose
            Case 4
                iSw.Level = TraceLevel.Verbose
            Case Else
                iSw.Level = TraceLevel.Off
        End Select
        WriteLine("Tracelevel of " + iSw.DisplayName + " altered : " + iSw.Level.ToString)
    End Sub
    ''' <summary>
    ''' Returns -1 only when the variable is absent. Otherwise it tries an integer ("2" gives 2),
    ''' then a case-sensitive TraceLevel name ("Warning" gives 2), then "on" in any letter case,
    ''' which gives 3. Any other text gives 0, which OpenTrace treats as keeping the configured
    ''' level.
    ''' </summary>
    Private Shared Function GetTraceLevelFromEnvironment(ByVal iEnvStringKey As String) As Integer
        Dim lint As Integer
        Dim lsEnvVal As String
        Try
            lsEnvVal = GetEnvironmentVariable(iEnvStringKey)
        Catch ex As Exception

        End Try
        ' A failed lookup leaves lsEnvVal as Nothing, so it is reported the same way as a missing
        ' variable.
        If lsEnvVal Is Nothing Then Return -1

        Try
            lint = Integer.Parse(lsEnvVal)
            Return lint
        Catch lx As Exception
            lint = -1
        End Try
        Try
            lint = CType([Enum].Parse(GetType(TraceLevel), lsEnvVal), Integer)
            Return lint
        Catch lx As Exception
            lint = -1
        End Try
        'special handling of "on" value
        If String.Compare(lsEnvVal, "on", True, CultureInfo.CurrentCulture) = 0 Then
            Return TraceLevel.Info
        End If
        Return 0
    End Function
    Public Shared myTextWriterL1 As System.Diagnostics.TextWriterTraceListener  ' da die variable außerhalb einer funktion liegt, shared!
    Public Shared myTextWriterL2 As System.Diagnostics.TextWriterTraceListener  ' da die variable außerhalb einer funktion liegt, shared!
    ''' <summary>
    ''' File.Create creates or truncates fn. The listener wraps that stream, is kept in
    ''' myTextWriterL2 and is registered with Trace, where GetTraceFileName can find it.
    ''' </summary>
    Public Shared Sub AddFileListener(ByVal fn As String)
        Dim lstrmFile As Stream
        lstrmFile = System.IO.File.Create(fn)
        myTextWriterL2 = New System.Diagnostics.TextWriterTraceListener(lstrmFile)
        System.Diagnostics.Trace.Listeners.Add(myTextWriterL2)
    End Sub
    ''' <summary>
    ''' Timing state for AddPerfInfo, all in DateTime ticks of 100 ns. mLast is the previous
    ''' prefixed line and mStart the first one. mHold is the net paused time: minus the sum of
    ''' finished pauses, plus the start tick of a pause still running.
    ''' </summary>
    Private Shared mLast As Long = 0
    Private Shared mStart As Long = 0
    Private Shared mCurr As Long = 0
    Private Shared mDelta As Long = 0
    Private Shared mStartDelta As Long = 0
    Private Shared mHold As Long = 0
    Private Shared msPerformanceOnHold As Boolean = False
    ''' <summary>
    ''' Adds the current tick to mHold; PerformanceGo subtracts the end tick, leaving minus the
    ''' pause length. Example: hold at tick 1000 and go at tick 1600 leave -600, so later
    ''' start-relative times are 600 ticks shorter.
    ''' </summary>
    Public Shared Sub PerformanceHold()
        ' A second hold while one is open is logged and ignored, so mHold never contains two start
        ' ticks at once.
        If msPerformanceOnHold Then
            WriteLine("PerformanceHold Called Nested!")
            Exit Sub
        End If
        WriteLine(TraceLevel.Verbose, "PerformanceHold ")
        mHold += System.DateTime.Now.Ticks
        msPerformanceOnHold = True
    End Sub
    Public Shared Sub PerformanceGo()
        ' A Go without an open hold is logged and changes nothing.
        If Not msPerformanceOnHold Then
            WriteLine("PerformanceGo Called w.o. Prior Hold!")
            Exit Sub
        End If
        mHold -= System.DateTime.Now.Ticks
        WriteLine(TraceLevel.Verbose, "PerformanceGo ")
        msPerformanceOnHold = False
    End Sub
    ''' <summary>
    ''' Returns the #P column, or an empty string when TrcAppPerf is below Info or output is
    ''' reproducible. The first call sets mStart and mLast to now, so its delta is 0.
    ''' </summary>
    Private Shared Function AddPerfInfo() As String
        If Not TrcAppPerf.TraceInfo Or sReproducibleTrace Then Return ""
        If (mLast = 0) Then
            mLast = System.DateTime.Now.Ticks
            mStart = mLast
        End If
        mCurr = System.DateTime.Now.Ticks
        ' Ticks divided by 10000 give milliseconds since the previous prefixed line.
        mDelta = (mCurr - mLast) \ 10000
        ' During a pause mHold still holds the pause's start tick, so mCurr cancels out. The value
        ' then stays at the time the pause began, less earlier pauses.
        If msPerformanceOnHold Then
            mStartDelta = (mCurr - mStart + mHold - mCurr) \ 10000
        Else
            mStartDelta = (mCurr - mStart + mHold) \ 10000
        End If
        mLast = mCurr
        ' In "00,.00" the comma before the point divides by 1000, showing the delta in seconds:
        ' 1234 ms becomes "01.23". The start-relative time stays in milliseconds padded to six
        ' digits, so 5678 becomes "005678".
        Return "#P;" + Date.Now.ToString("hh:mm:ss.ff") + ";" + mDelta.ToString("00,.00") + ";" + mStartDelta.ToString("d6") + ";"
    End Function
    ''' <summary>
    ''' True when the next output begins a new line and so needs the timing and thread prefix. Write
    ''' clears it; WriteLine and the exception writers set it.
    ''' </summary>
    Shared msIsHead As Boolean = True
    ''' <summary>
    ''' Builds the #T column from the thread's hash code and name. An unnamed thread, whose Name is
    ''' Nothing and so equals "" in Visual Basic, is shown as NN. Reproducible mode writes 0 instead
    ''' of the hash code, giving "#T:0/NN;#;" for an unnamed thread.
    ''' </summary>
    Protected Shared Function AddThreadInfo() As String
        If Not (System.Threading.Thread.CurrentThread.Name = "") Then
            If sReproducibleTrace Then
                Return "#T:0/" + System.Threading.Thread.CurrentThread.Name + "#;"
            Else
                Return "#T:" + System.Threading.Thread.CurrentThread.GetHashCode.ToString + "/" + System.Threading.Thread.CurrentThread.Name + "#;"
            End If
        End If
        If sReproducibleTrace Then
            Return "#T:0/NN;#;"
        Else
            Return "#T:" + System.Threading.Thread.CurrentThread.GetHashCode.ToString + "/NN#;"
        End If
    End Function
    ''' <summary>
    ''' The text-only Write overloads check for Info and forward to Write(TraceLevel, String), which
    ''' continues the current line without a line break.
    ''' </summary>
    Public Shared Sub Write(ByVal iStr As String)
        If TrcApp.TraceInfo Then
            Write(TraceLevel.Info, iStr)
        End If
    End Sub
    Public Shared Sub Write(ByVal iStr As String, ByVal istrb As String)
        If TrcApp.TraceInfo Then
            Write(TraceLevel.Info, iStr + istrb)
        End If
    End Sub
    Public Shared Sub Write(ByVal iStra As String, ByVal istrb As String, ByVal istrc As String)
        If TrcApp.TraceInfo Then
            Write(TraceLevel.Info, iStra + istrb + istrc)
        End If
    End Sub
    Public Shared Sub Write(ByVal iStr As String, ByVal iinta As Integer, ByVal istrb As String)
        If TrcApp.TraceInfo Then
            Write(TraceLevel.Info, iStr + iinta.ToString + istrb)
        End If
    End Sub
    Public Shared Sub Write(ByVal iStr As String, ByVal iinta As Integer, ByVal istrb As String, ByVal iintb As Integer)
        If TrcApp.TraceInfo Then
            Write(TraceLevel.Info, iStr + iinta.ToString + istrb + iintb.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Works like Write(TraceLevel, String) but writes straight to Trace without the message-loop
    ''' queue, so only the argument order decides which path the text takes.
    ''' </summary>
    Public Shared Sub Write(ByVal us As String, ByVal iMinReqTraceLevel As TraceLevel)
        If TrcApp.Level >= iMinReqTraceLevel Then
            If msIsHead Then
                System.Diagnostics.Trace.Write(AddPerfInfo() + AddThreadInfo())
            End If
            System.Diagnostics.Trace.Write(us)
            msIsHead = False
        End If
    End Sub
    ''' <summary>
    ''' Adds the prefix only at the start of a line, writes the text through the queue path and
    ''' marks the line open, so a following Write continues it.
    ''' </summary>
    Public Shared Sub Write(ByVal iMinReqTraceLevel As TraceLevel, ByVal us As String)
        If TrcApp.Level >= iMinReqTraceLevel Then
            If msIsHead Then
                Dim lofs As String = AddPerfInfo() + AddThreadInfo()
                InternalWriteTrace(lofs)
            End If
            InternalWriteTrace(us)
            msIsHead = False
        End If
    End Sub
    ''' <summary>
    ''' no tracelevel required
    ''' </summary>
    Public Shared Sub WriteLine(ByVal istr As String)
        ' Info is the effective minimum for this and the other text-only overloads, which join
        ' their parts and forward to WriteLine(TraceLevel, String).
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, istr)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iStr As String, ByVal istrb As String)
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, iStr + istrb)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iStra As String, ByVal istrb As String, ByVal istrc As String, ByVal istrd As String)
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, iStra + istrb + istrc + istrd)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iStra As String, ByVal istrb As String, ByVal istrc As String, ByVal istrd As String, ByVal istre As String)
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, iStra + istrb + istrc + istrd + istre)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iStra As String, ByVal istrb As String, ByVal istrc As String, ByVal istrd As String, ByVal istre As String, ByVal istrf As String)
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, iStra + istrb + istrc + istrd + istre + istrf)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iStra As String, ByVal istrb As String, ByVal istrc As String)
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, iStra + istrb + istrc)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iStr As String, ByVal iinta As Integer, ByVal istrb As String)
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, iStr + iinta.ToString + istrb)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iStr As String, ByVal iinta As Integer, ByVal istrb As String, ByVal iintb As Integer)
        If TrcApp.TraceInfo Then
            WriteLine(TraceLevel.Info, iStr + iinta.ToString + istrb + iintb.ToString)
        End If
    End Sub
    ''' <summary>
    ''' Closes a line left open by Write, then writes prefix, text and line break as one string
    ''' through the queue path and marks the next output as a line start. Thread.Sleep(0) gives up
    ''' the rest of the time slice before the timestamp is taken.
    ''' </summary>
    Public Shared Sub WriteLine(ByVal iTraceLevel As TraceLevel, ByVal istrA As String)
        Dim ls As String
        If TrcApp.Level >= iTraceLevel Then
            If Not msIsHead Then
                InternalWriteTrace(vbNewLine)
            End If
            System.Threading.Thread.Sleep(0)
            ls = AddPerfInfo() + AddThreadInfo() + istrA + vbNewLine
            InternalWriteTrace(ls)
            msIsHead = True
        End If
    End Sub
    ''' <summary>
    ''' Application.MessageLoop is per thread. Text written before a message loop runs on this
    ''' thread is queued. The first write from a thread with a loop drains the queue in order, then
    ''' writes its own text. In a run where no such write comes, the queue is written at exit.
    ''' </summary>
    Private Shared Sub InternalWriteTrace(ByVal iStr As String)
        If Application.MessageLoop Then
            msMessageLoopSeen = True
            While mTRaceQueue.Count > 0
                System.Diagnostics.Trace.Write(CType(mTRaceQueue.Dequeue, String))
            End While
            System.Diagnostics.Trace.Write(iStr)
        Else
            mTRaceQueue.Enqueue(iStr)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same queue rule as InternalWriteTrace but supplies the line break itself:
    ''' Trace.WriteLine when writing directly, or vbNewLine appended before queuing.
    ''' </summary>
    Private Shared Sub InternalWriteLineTrace(ByVal iStr As String)
        If Application.MessageLoop Then
            msMessageLoopSeen = True
            While mTRaceQueue.Count > 0
                System.Diagnostics.Trace.Write(CType(mTRaceQueue.Dequeue, String))
            End While
            System.Diagnostics.Trace.WriteLine(iStr)
        Else
            mTRaceQueue.Enqueue(iStr + vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' These overloads join their parts and forward; checking the level here avoids building the
    ''' joined string when it would be dropped.
    ''' </summary>
    Public Shared Sub WriteLine(ByVal iTraceLevel As TraceLevel, ByVal istrA As String, ByVal iStrB As String)
        If TrcApp.Level >= iTraceLevel Then
            WriteLine(iTraceLevel, istrA + iStrB)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iTraceLevel As TraceLevel, ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String)
        If TrcApp.Level >= iTraceLevel Then
            WriteLine(iTraceLevel, istrA + iStrB + iStrC)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iTraceLevel As TraceLevel, ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String)
        If TrcApp.Level >= iTraceLevel Then
            WriteLine(iTraceLevel, istrA + iStrB + iStrC + iStrD)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iTraceLevel As TraceLevel, ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String)
        If TrcApp.Level >= iTraceLevel Then
            WriteLine(iTraceLevel, istrA + iStrB + iStrC + iStrD + iStrE)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iTraceLevel As TraceLevel, ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String, ByVal iStrF As String)
        If TrcApp.Level >= iTraceLevel Then
            WriteLine(iTraceLevel, istrA + iStrB + iStrC + iStrD + iStrE + iStrF)
        End If
    End Sub
    Public Shared Sub WriteLine(ByVal iTraceLevel As TraceLevel, ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String, ByVal iStrF As String, ByVal iStrG As String)
        If TrcApp.Level >= iTraceLevel Then
            WriteLine(iTraceLevel, istrA + iStrB + iStrC + iStrD + iStrE + iStrF + iStrG)
        End If
    End Sub
    ''' <summary>
    ''' ADMIN and FATAL overloads add their marker and check TraceError, then call
    ''' WriteLine(String), which also requires Info, so their text is written only at Info or above.
    ''' </summary>
    Private Const cADMIN As String = "ADMIN::"
    Public Shared Sub WriteLineADMIN(ByVal istrA As String, ByVal iStrB As String)
        If TrcApp.TraceError Then
            WriteLine(cADMIN + istrA + iStrB)
        End If
    End Sub
    Public Shared Sub WriteLineADMIN(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String)
        If TrcApp.TraceError Then
            WriteLine(cADMIN + istrA + iStrB + iStrC)
        End If
    End Sub
    Public Shared Sub WriteLineADMIN(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String)
        If TrcApp.TraceError Then
            WriteLine(cADMIN + istrA + iStrB + iStrC + iStrD)
        End If
    End Sub
    Public Shared Sub WriteLineADMIN(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String)
        If TrcApp.TraceError Then
            WriteLine(cADMIN + istrA + iStrB + iStrC + iStrD + iStrE)
        End If
    End Sub
    Public Shared Sub WriteLineADMIN(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String, ByVal iStrF As String)
        If TrcApp.TraceError Then
            WriteLine(cADMIN + istrA + iStrB + iStrC + iStrD + iStrE + iStrF)
        End If
    End Sub
    Public Shared Sub WriteLineADMIN(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String, ByVal iStrF As String, ByVal iStrG As String)
        If TrcApp.TraceError Then
            WriteLine(cADMIN + istrA + iStrB + iStrC + iStrD + iStrE + iStrF + iStrG)
        End If
    End Sub
    Private Const cFATAL As String = "FATAL::"
    Public Shared Sub WriteLineFATAL(ByVal istrA As String, ByVal iStrB As String)
        If TrcApp.TraceError Then
            WriteLine(cFATAL + istrA + iStrB)
        End If
    End Sub
    Public Shared Sub WriteLineFATAL(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String)
        If TrcApp.TraceError Then
            WriteLine(cFATAL + istrA + iStrB + iStrC)
        End If
    End Sub
    Public Shared Sub WriteLineFATAL(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String)
        If TrcApp.TraceError Then
            WriteLine(cFATAL + istrA + iStrB + iStrC + iStrD)
        End If
    End Sub
    Public Shared Sub WriteLineFATAL(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String)
        If TrcApp.TraceError Then
            WriteLine(cFATAL + istrA + iStrB + iStrC + iStrD + iStrE)
        End If
    End Sub
    Public Shared Sub WriteLineFATAL(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String, ByVal iStrF As String)
        If TrcApp.TraceError Then
            WriteLine(cFATAL + istrA + iStrB + iStrC + iStrD + iStrE + iStrF)
        End If
    End Sub
    Public Shared Sub WriteLineFATAL(ByVal istrA As String, ByVal iStrB As String, ByVal iStrC As String, ByVal iStrD As String, ByVal iStrE As String, ByVal iStrF As String, ByVal iStrG As String)
        If TrcApp.TraceError Then
            WriteLine(cFATAL + istrA + iStrB + iStrC + iStrD + iStrE + iStrF + iStrG)
        End If
    End Sub
    ''' <summary>
    ''' maximal 3 zeichen of the textline are allowed !
    ''' </summary>
    Public Shared Sub WriteLineNumber(ByVal us As String, Optional ByVal iTraceLevel As TraceLevel = TraceLevel.Info)
        ' Writes straight to Trace, bypassing the queue and the prefix, after closing any open
        ' line. The text goes to BExTextServices.StringAddLineNumber with ">", and the result is
        ' written as one line.
        If TrcApp.Level >= iTraceLevel Then
            If Not msIsHead Then
                System.Diagnostics.Trace.Write(vbNewLine)
            End If
            System.Diagnostics.Trace.WriteLine(BExTextServices.StringAddLineNumber(us, ">"))
            msIsHead = True
        End If
    End Sub
    ''' <summary>
    ''' The ADMIN and FATAL variants put their marker in front of the comment; all three use Error
    ''' as the minimum level.
    ''' </summary>
    Public Shared Sub WriteException(ByVal iComment As String, ByVal iException As Exception)
        WriteException(iComment, iException, TraceLevel.Error)
    End Sub
    Public Shared Sub WriteExceptionADMIN(ByVal iComment As String, ByVal iException As Exception)
        WriteException(cADMIN + iComment, iException, TraceLevel.Error)
    End Sub
    Public Shared Sub WriteExceptionFATAL(ByVal iComment As String, ByVal iException As Exception)
        WriteException(cFATAL + iComment, iException, TraceLevel.Error)
    End Sub
    ''' <summary>
    ''' Writes the prefixed comment at iTraceLevel. The exception text, message and stack trace
    ''' follow only when TrcApp is Verbose. Inner exceptions are followed to the end of the chain
    ''' and numbered from 2, so an outer exception with two nested ones adds InrExcLvl;2 and
    ''' InrExcLvl;3 lines.
    ''' </summary>
    Public Shared Sub WriteException(ByVal iComment As String, ByVal iException As Exception, ByVal iTraceLevel As TraceLevel)
        Dim lInrException As Exception
        If TrcApp.Level >= iTraceLevel Then
            ' This line break goes directly to Trace, while the lines below use the queue path.
            If Not msIsHead Then
                System.Diagnostics.Trace.Write(vbNewLine)
            End If
            Dim ls As String = AddPerfInfo() + AddThreadInfo() + iComment
            InternalWriteLineTrace(ls)
            If TrcApp.TraceVerbose And Not iException Is Nothing Then
                Dim inrExceptionLevel As Integer
                InternalWriteLineTrace(("Ex:;" + iException.ToString + _
                    ";Msg:;" + iException.Message + _
                    ";StackTrace:;" _
                     + iException.StackTrace))
                lInrException = iException.InnerException
                inrExceptionLevel = 1
                Do While Not lInrException Is Nothing
                    inrExceptionLevel = inrExceptionLevel + 1
                    InternalWriteLineTrace(("InrExcLvl;" + inrExceptionLevel.ToString + ": Exception String: " + lInrException.ToString + _
                        ";Message:;" + lInrException.Message + _
                        ";StackTrace:;" _
                         + lInrException.StackTrace))
                    lInrException = lInrException.InnerException
                Loop

            End If
            msIsHead = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the text without any switch check; iTraceLevel only decides whether detail is added.
    ''' The prefix calls AddPerfInfo, so building this string also moves the timing baseline for the
    ''' next trace line. At Verbose each exception is added in two formats, the second including
    ''' Source when it is not empty, and inner exceptions are numbered from 2.
    ''' </summary>
    Public Shared Function ExceptionString(ByVal iComment As String, ByVal iException As Exception, ByVal iTraceLevel As TraceLevel) As String
        Dim lstr As String
        Dim lInrException As Exception
        lstr = AddPerfInfo() + AddThreadInfo() + iComment + vbNewLine
        If Not iException Is Nothing Then
            lstr = lstr + iException.Message + vbNewLine
        End If
        If iTraceLevel >= TraceLevel.Verbose And Not iException Is Nothing Then
            lstr = lstr + "Ex:;" + iException.ToString + _
                ";Mgs:;" + iException.Message + _
                ";StackTrace:;" + iException.StackTrace
            lstr += "Ex:;" + iException.ToString + _
                ";Msg:;" + iException.Message + _
                ";StackTrace:;" + HelperFunctions.IIfString(iException.Source <> String.Empty, "Source=" + iException.Source, "") + iException.StackTrace
            lInrException = iException.InnerException
            Dim iInrExceptionLevel As Integer = 1
            Do While Not lInrException Is Nothing
                iInrExceptionLevel = iInrExceptionLevel + 1
                lstr += "InrExcLvl;" + iInrExceptionLevel.ToString + ";Ex:;" + lInrException.ToString + _
                   ";Msg:;" + lInrException.Message + _
                   ";StackTrace:;" + HelperFunctions.IIfString(lInrException.Source <> String.Empty, "Source=" + lInrException.Source, "") + lInrException.StackTrace
                lstr += "InrExcLvl;" + iInrExceptionLevel.ToString + ": Exception String: " + lInrException.ToString + _
                    ";Message:;" + lInrException.Message + _
                    ";StackTrace:;" + lInrException.StackTrace
                lInrException = lInrException.InnerException
            Loop
        End If
        Return lstr
    End Function
    ''' <summary>
    ''' Passes the content on to BExFileServices.StringToFile only when TrcApp is Verbose; at lower
    ''' levels nothing is written.
    ''' </summary>
    Public Shared Sub StringToFile(ByVal iRelFilename As String, ByVal iContent As String)
        If TrcApp.TraceVerbose Then
            BExFileServices.StringToFile(iRelFilename, iContent)
        End If
    End Sub
    ''' <summary>
    ''' Writes ": ", iLevel tabs, then each parameter followed by a tab, straight to Trace with no
    ''' prefix and no queue; WriteLine(vbNewLine) then adds two line breaks. stmp starts as Nothing,
    ''' which concatenation treats as empty, so iLevel 0 adds no tabs. Example: iLevel 2 with "a"
    ''' and 5 gives ": ", two tabs, "a", tab, "5", tab.
    ''' </summary>
    Public Shared Sub TraceLevelParam(ByVal iLevel As Byte, ByVal ParamArray iParams() As Object)
        If Not TrcApp.TraceInfo Then Exit Sub
        Dim i As Integer
        Dim stmp As String

        For i = 1 To iLevel
            stmp += vbTab
        Next i
        System.Diagnostics.Trace.Write(": " + stmp)
        For i = LBound(iParams) To UBound(iParams)
            System.Diagnostics.Trace.Write(Convert.ToString(iParams(i)) + vbTab)
        Next i
        System.Diagnostics.Trace.WriteLine(vbNewLine)
    End Sub
    Public Sub FlushTrace()
        System.Diagnostics.Trace.Flush()
    End Sub
    ''' <summary>
    ''' Converts each parameter with CType to String and writes it followed by a tab through
    ''' Write(String), then ends the line. The first piece gets the line prefix when a line is
    ''' starting.
    ''' </summary>
    Public Sub LogAction(ByVal ParamArray iParams() As Object)
        Dim i As Integer

        For i = LBound(iParams) To UBound(iParams)
            Write(CType(iParams(i), String) + vbTab)
        Next i
        Write(vbNewLine)
    End Sub
    Public Shared Sub TraceLog(ByVal u As String)
        WriteLine(u)
    End Sub
    ''' <summary>
    ''' Does nothing when iName matches the current component. Otherwise it stores iName in
    ''' gActiveComponent, which TRACE uses as its prefix, and writes a banner with the display name
    ''' for a known three-letter code or iName itself. Both arguments are ByRef, but neither is
    ''' assigned.
    ''' </summary>
    Shared Sub SetActiveComponent(ByRef iName As String, ByRef iVersion As String)
        If (gActiveComponent = iName) Then Exit Sub
        Dim lxlcName As String
        gActiveComponent = iName
        If (iName = "XLA") Then
            lxlcName = "Excel-AddIn"
        ElseIf (iName = "QED") Then
            lxlcName = "Query Designer"
        ElseIf (iName = "SEL") Then
            lxlcName = "Selector"
        ElseIf (iName = "OSD") Then
            lxlcName = "Open/Save-Dialog"
        ElseIf (iName = "MAP") Then
            lxlcName = "Map"
        ElseIf (iName = "PUB") Then
            lxlcName = "Web-Publisher"
        ElseIf (iName = "WIZ") Then
            lxlcName = "Publisher-Wizard"
        ElseIf (iName = "WAD") Then
            lxlcName = "Web Application Designer"
        Else
            lxlcName = iName
        End If
        Write(vbCrLf)
        Write("Component " & lxlcName & "(Version " & iVersion & ") active at " & CStr(Today()) & " " & CStr(TimeOfDay) & vbNewLine)
        Write(vbCrLf)
    End Sub
    ''' <summary>
    ''' oDemoMode caches the lookup: 0 means not yet read, 1 on and -1 off, so the variable is read
    ''' once, and only the exact value "1" turns demo mode on. Setting the public oDemoMode back to
    ''' 0 forces a new read.
    ''' </summary>
    Public Shared ReadOnly Property DEMOMODE() As Boolean
        Get
            If oDemoMode = 0 Then
                If (BExRegistryServices.GetEnvironmentVariable("BEX_DEMO") = "1") Then
                    oDemoMode = 1
                Else
                    oDemoMode = -1
                End If
            End If
            Return (oDemoMode > 0)
        End Get
    End Property
    ''' <summary>
    ''' Synchronized wrapper, so threads without a message loop can add text to the queue at the
    ''' same time.
    ''' </summary>
    Private Shared mTRaceQueue As Queue = System.Collections.Queue.Synchronized(New Queue)
    ''' <summary>
    ''' Set by the first write from a thread with a message loop; from then on such writes drain
    ''' the queue.
    ''' </summary>
    Private Shared msMessageLoopSeen As Boolean = False
    ''' <summary>
    ''' Registers the exit handler once per application domain, the first time the class is used.
    ''' </summary>
    Shared Sub New()
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf WriteTraceQueueAtExit
    End Sub
    ''' <summary>
    ''' In a run without a message loop (a batch or console process) nothing else drains the
    ''' queue, so its text is written when the process ends.
    ''' </summary>
    Private Shared Sub WriteTraceQueueAtExit(ByVal sender As Object, ByVal e As EventArgs)
        ' Returns early when a message-loop write has been seen or nothing is queued; otherwise it
        ' writes the queue in order and flushes the listeners.
        If msMessageLoopSeen OrElse mTRaceQueue.Count = 0 Then Exit Sub
        While mTRaceQueue.Count > 0
            System.Diagnostics.Trace.Write(CType(mTRaceQueue.Dequeue, String))
        End While
        System.Diagnostics.Trace.Flush()
    End Sub
    Public Shared oDemoMode As Integer = 0
    Friend Shared gActiveComponent As String
    ''' <summary>
    ''' Writes the parameters twice. First TraceLevelParam sends them straight to Trace; then Write
    ''' sends them again with gActiveComponent and iLevel tabs in front, subject to the Info check.
    ''' </summary>
    Public Sub TRACE(ByVal iLevel As Byte, ByVal ParamArray iParams() As Object)
        TraceLevelParam(iLevel, iParams)
        Dim i As Integer
        Dim stmp As String

        For i = 1 To iLevel
            stmp += vbTab
        Next i
        Write(gActiveComponent + ": " & stmp)
        For i = LBound(iParams) To UBound(iParams)
            Write(CType(iParams(i), String) + vbTab)
        Next i
        Write(vbNewLine)
    End Sub
End Class
