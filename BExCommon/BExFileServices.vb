Imports SAP.Connector

Imports System.Threading
Imports System.Web
Imports System.Configuration
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Shared file helpers. Methods without the "FN" suffix take session-relative names, resolved
''' against CurrentRootFN or a registered URN prefix; "FN" methods take full paths. All state is
''' Shared and process-wide.
''' </summary>
Public Class BExFileServices

#Region "Interop Declarations"
    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Private Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
#End Region

    Private Const cMIMEDIRPrefix As String = "mime\"
    Private Const cTempPathPrefix As String = "temp\"
    Friend Const cTempFilenamePrefix As String = "tmp"

    ''' <summary>
    ''' Directory Separator
    ''' </summary>
    Public Shared cDirSep As Char = "\"c
    Public Shared cWrongDirSep As Char = "/"c

    ''' <summary>
    ''' Hardcoded Root for this file collection....
    ''' </summary>
    Public Const oCurrentRootPostFix As String = "bw\"
    Protected Shared oCurrentRoot As String = ""

    '
    'Current starting point to retrieve files from..should be server
    '
    ''' <summary>
    ''' This is our standart retrievedir - should be rarely used
    ''' </summary>
    Public Shared Retrievedirs() As String = New String() {"\\fileserver.example\stable\"}

    ''' <summary>
    ''' Gets or Sets the current Root (on Clientside) for our collection of working files - make sure there is a seraator ("\") at the end of
    ''' the path
    ''' Currently, this <b>must</b> be pointing in a local user subdirectory - else write access rights will be violated!
    ''' </summary>
    ''' <value></value>
    Public Shared Property CurrentRootFN() As String
        Get
            ' An empty root means not yet set. On the first read it becomes the temp path + "bw\".
            ' Example: "C:\Temp\" gives "C:\Temp\bw\". Set it before any file call if another root
            ' is wanted.
            If oCurrentRoot = "" Then
                oCurrentRoot = GetTempPathFN() & oCurrentRootPostFix
                BExTrace.WriteLine("CurrentRoot Set to Temp Path" + oCurrentRoot)
            End If
            CurrentRootFN = oCurrentRoot
        End Get
        Set(ByVal Value As String)

            oCurrentRoot = Value
            ' Exactly one trailing backslash is enforced: "D:/work/" becomes "D:\work\" and
            ' "D:\work" becomes "D:\work\". Forward slashes inside the path are left alone.
            If oCurrentRoot.EndsWith(cWrongDirSep) Then
                oCurrentRoot = oCurrentRoot.Substring(0, oCurrentRoot.Length - 1) + cDirSep
            ElseIf Not oCurrentRoot.EndsWith(cDirSep) Then
                oCurrentRoot = oCurrentRoot + cDirSep
            End If
            BExTrace.WriteLine("CurrentRoot Set to " + oCurrentRoot)
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the long Filename
    ''' </summary>
    ''' <param name="sShortName">short Name</param>
    ''' <returns>long Name or "" if failed</returns>
    ''' <remarks>
    ''' if you now the long filename, do not use this function - 
    ''' given a filename with wildcards, this function will return the first match filename
    ''' </remarks>
    Public Shared Function GetLongFilename(ByVal sShortName As String) As String
        Dim sFnOut As String

        ' Appending a separator lets the loop also handle the last component. The search starts at
        ' position 4, which skips a drive prefix such as "C:\". Example: "C:\PROGRA~1\DATA"
        ' becomes "C:\PROGRA~1\DATA\"; Dir on "C:\PROGRA~1" returns that entry's long name, and
        ' the result is "C:\Program Files\Data" style. Only the first two characters are copied
        ' unchanged, so a drive-letter path is assumed.
        If Not (sShortName.EndsWith(cDirSep)) Then sShortName = sShortName + cDirSep
        Dim iDirSep As Integer = InStr(4, sShortName, cDirSep)
        Do While Not (iDirSep = 0)
            Dim sFn As String
            sFn = Dir(Left$(sShortName, iDirSep - 1), FileAttribute.Hidden Or FileAttribute.System Or FileAttribute.Directory)
            ' A component that Dir cannot find makes the whole result "", never a partial path.
            If sFn = "" Then ' File does not Exist Anymore
                Return ""
            End If
            sFnOut = sFnOut & cDirSep & sFn
            iDirSep = InStr(iDirSep + 1, sShortName, cDirSep)
        Loop
        ' The result never ends with a separator, so GetTempPathFN adds one back.
        Return Left$(sShortName, 2) & sFnOut
    End Function

    ''' <summary>
    ''' Retrieves the path to the temp directory
    ''' </summary>
    ''' <returns>string</returns>
    Public Shared Function GetTempPathFN() As String
        Dim itempfn As String
        ' The result is cached in sTempPath, so only the first call pays for the per-component
        ' directory lookups.
        If (sTempPath Is Nothing) OrElse (sTempPath = String.Empty) Then
            ' Der folgende Aufruf ist teuer... daher versuche vorher....
            itempfn = System.IO.Path.GetTempPath
            ' Short (8.3) names and drive letters exist only on Windows; elsewhere the path is kept.
            GetTempPathFN = If(System.IO.Path.DirectorySeparatorChar = "\"c, GetLongFilename(itempfn), itempfn)
            ' Falls safe lang und nicht kurz ergibt: aber erst jetzt Zuweisen um zu kosten zu sparen
            ' Vista no longer owns an orig "\" in front
            If GetTempPathFN <> itempfn Then ' Unsafe Path.GetTempPath
                itempfn = GetTempPathFN
                If Not (itempfn.EndsWith(cDirSep) Or itempfn.EndsWith(cWrongDirSep)) Then
                    itempfn = itempfn + cDirSep
                End If
            End If
            sTempPath = itempfn
        End If
        Return sTempPath
    End Function

    ''' <summary>
    ''' Retrieves Short Filename
    ''' </summary>
    ''' <param name="sLongFileName">Long Filename</param>
    ''' <returns></returns>
    Public Shared Function GetShortName(ByVal sLongFileName As String) As String
        Dim ret As String
        Dim sShortPathName As String
        Dim iStringLength As Integer
        Dim iReturnValue As Long
        ' This is a 255-character buffer. A return of 0 means failure, and the long name is then
        ' returned unchanged.
        sShortPathName = Space(255)
        iStringLength = Len(sShortPathName)
        iReturnValue = GetShortPathName(sLongFileName, sShortPathName, iStringLength)
        If iReturnValue > 0 AndAlso iReturnValue < 2000 Then
            ret = Left$(sShortPathName, CInt(iReturnValue))
        Else
            ret = sLongFileName
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Return the path to our session directory where we store the stuff from the server
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetScratchMimeDir() As String
        ' The name is session-relative, and the folder under the current root is created on every
        ' call.
        GetScratchMimeDir = "tmp_mime\"
        CreatePath(GetScratchMimeDir)
    End Function

    ''' <summary>
    ''' Return the path to our session directory where we store the stuff from the server
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetScratchMimeDirFN() As String
        Return ResolveFilename(GetScratchMimeDir)
    End Function

    ''' <summary>
    ''' Returns the full NAme of the Executable
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetEntryAssemblyFilename() As String
        ' The entry assembly file name is looked up once and then cached for the process.
        If mExecFN IsNot Nothing Then
            Return mExecFN
        End If
        mExecFN = Diagnostics.FileVersionInfo.GetVersionInfo(BExTrace.GetEntryAssemblySafe.Location).FileName
        Return mExecFN
    End Function
    ''' <summary>
    ''' Returns the Build number
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetEntryAssemblyBuild() As String
        Return BExTrace.GetEntryAssemblyFileVersion
    End Function
    ''' <summary>
    ''' Returns the Build number
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetEntryAssemblyFileVersion() As String
        Return BExTrace.GetEntryAssemblyFileVersion
    End Function

    ''' <summary>
    ''' Returns the Build number
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetEntryAssemblyAssemblyVersion() As String
        Return BExTrace.GetEntryAssemblySafe.GetName().Version.ToString()
    End Function
    ''' <summary>
    ''' Returns the Full Directory of the Executable
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function GetEntryAssemblyDirectory() As String
        Return ExtractPath(GetEntryAssemblyFilename)
    End Function

    ''' <summary>
    ''' Returns the SystemDirectory
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Method is deprecated - perhaps not safe on Terminal Server - use Environment.SystemDirectory</remarks>
    Public Shared Function GetSystemDirectory() As String
        GetSystemDirectory = Environment.SystemDirectory
    End Function

    ''' <summary>
    ''' Retrieves the location of the User Directory - on this one, users usually have write access.
    ''' Does <b>not</b> work on Terminal server.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetStableUserDirectory() As String
        GetStableUserDirectory = GetTempPathFN()
    End Function
    Public Shared Function winPath() As String
        ' Windows path name
        Dim Buffer As New VB6.FixedLengthString(255)
        Call GetWindowsDirectory(Buffer.Value, 255)
        winPath = nullTrim(Buffer.Value)
    End Function
    Public Shared Function AnalyzerPath() As String
        Const p1 As String = "SAP.BusinessExplorer.Analyzer"
        Const p2 As String = "path"

        AnalyzerPath = BExRegistryServices.registryEntry(p1, p2, False)
    End Function
    Private Shared Function nullTrim(ByRef myString As String) As String
        ' Trims Everything after terminating null in a string -
        ' relating to the behaviour of lstrcpy in 'C'.
        ' (lstrcpy places a null character at the end of any string
        ' that it copies, but does not fill sourcestring entirely
        ' with nullcharacters.
        nullTrim = Left$(myString, InStr(myString, vbNullChar) - 1)
    End Function

#Region "Temporary Filecollection"
    Private Shared tmpFileCollection As CodeDom.Compiler.TempFileCollection
    Private Shared sTempPath As String
    Private Shared mExecFN As String
    Private Shared mChkTempDirExistence As Boolean
    Protected Shared tmpCount As Integer = 0
#End Region

#Region "Convenience Functions"

#Region "Filename Management"

    ''' <summary>
    ''' generates a filename in a unique working directory (returns session-relative fn) and adds the filename to the
    ''' temp file collection...
    ''' </summary>
    ''' <returns>filename as string - session-relative</returns>
    Public Shared Function GetTempFileName() As String
        ' The collection is created on first use. Its keep-files flag follows TraceError, so the
        ' files survive cleanup while error tracing is on.
        If tmpFileCollection Is Nothing Then
            tmpFileCollection = New CodeDom.Compiler.TempFileCollection(GetTempPathFN() & cTempPathPrefix, BExTrace.TrcApp.TraceError)
        End If
        tmpCount += 1
        ' Example: the third call returns "temp\tmp3.dat". The counter starts at 0 in each
        ' process, so names repeat after a restart.
        GetTempFileName = cTempPathPrefix & cTempFilenamePrefix & tmpCount.ToString & ".dat"
        ' The folder is checked only once per process. A temp folder deleted later is not
        ' recreated here.
        If Not mChkTempDirExistence Then
            AssurePathExists(BExFileServices.cTempPathPrefix)
            mChkTempDirExistence = True
        End If
        ' Do not make entries if they are not needed: The cost for tracedir is pairly low (ca. 100k  if there are not 10000+ files to add)
        If BExTrace.TrcApp.TraceWarning Then
            tmpFileCollection.AddFile(ResolveFilename(GetTempFileName), BExTrace.TrcApp.TraceError)
        End If
    End Function

    ''' <summary>
    ''' generates a filename in a unique working directory (returns full fn) 
    ''' </summary>
    ''' <returns>filename as string - with absolute path</returns>
    Public Shared Function GetTempFileNameFN() As String
        Return ResolveFilename(GetTempFileName)
    End Function
    ''' <summary>
    ''' Discards a File from the current session repository
    ''' </summary>
    ''' <param name="fn"></param>
    ''' <returns>the file name (same as input!)</returns>
    Public Shared Function DiscardFile(ByVal fn As String) As String
        ' File.Delete does nothing for a missing file but throws for a missing folder or denied
        ' access. DiscardFileSafe traces those errors instead.
        System.IO.File.Delete(ResolveFilename(fn))
        Return fn
    End Function

    ''' <summary>
    ''' Discards a File from the current session repository
    ''' </summary>
    ''' <param name="fn"></param>
    ''' <returns>the file name (same as input!)</returns>
    Public Shared Function DiscardFileSafe(ByVal fn As String) As String
        Try
            System.IO.File.Delete(ResolveFilename(fn))
        Catch ex As Exception
            BExTrace.WriteException("$ ", ex, System.Diagnostics.TraceLevel.Info)
        End Try
        Return fn
    End Function

#End Region

#Region "File Reader/Writer"

    ''' <summary>
    ''' Get a TextReader on the current session for the file fn
    ''' </summary>
    ''' <param name="fn">session-relative filename</param>
    ''' <returns>a textreader - buffered; controlling code must close the stream</returns>
    ''' <exception cref="System.IO.FileNotFoundException">Thrown if File not found</exception>
    Public Shared Function GetTextReader(ByVal fn As String) As System.IO.TextReader
        Try
            ' Encoding.Default is the system ANSI code page. The caller owns the reader and must
            ' close it.
            Return New System.IO.StreamReader(ResolveFilename(fn), System.Text.Encoding.Default)
        Catch ex1 As System.IO.FileNotFoundException
            BExTrace.WriteLine("GetTextReader: " + ex1.ToString)
            ' A missing file or folder gets one copy attempt from Retrievedirs and then one
            ' reopen. If no copy succeeds, the original exception is rethrown.
            If BExFileServices.ForceReloadFile(fn) Then
                Return New System.IO.StreamReader(ResolveFilename(fn), System.Text.Encoding.Default)

            Else
                Throw
            End If
        Catch ex2 As System.IO.DirectoryNotFoundException
            BExTrace.WriteException("GetTextReader: ", ex2, System.Diagnostics.TraceLevel.Warning)
            If BExFileServices.ForceReloadFile(fn) Then
                Return New System.IO.StreamReader(ResolveFilename(fn), System.Text.Encoding.Default)
            Else
                Throw
            End If
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the file stream - automatically creating the path if not exists
    ''' </summary>
    ''' <param name="fn">session-relative filename</param>
    ''' <param name="mode">FileMode</param>
    ''' <param name="acc">FileAccess</param>
    ''' <param name="share">FileShare</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Does create the path (recursively) if it doesn't exist
    ''' </remarks>
    Public Shared Function FileStreamSafeCreating(ByVal fn As String, ByVal mode As System.IO.FileMode, ByVal acc As System.IO.FileAccess, ByVal share As System.IO.FileShare) As IO.FileStream
        ' The path part is session-relative. A bare name gives "", which creates the root folder
        ' itself.
        CreatePath(ExtractPath(fn))
        Return New System.IO.FileStream(ResolveFilename(fn), mode, acc, share)
    End Function

    ''' <summary>
    ''' Retrieves the file stream - automatically creating the path if not exists
    ''' </summary>
    ''' <param name="fullfn">fullname filename</param>
    ''' <param name="mode">FileMode</param>
    ''' <param name="acc">FileAccess</param>
    ''' <param name="share">FileShare</param>
    ''' <returns></returns>
    ''' <remarks>Does create the path if it doesn't exist</remarks>
    Public Shared Function FileStreamSafeCreatingFN(ByVal fullfn As String, ByVal mode As System.IO.FileMode, _
        ByVal acc As System.IO.FileAccess, ByVal share As System.IO.FileShare) As System.IO.FileStream
        CreatePathFull(ExtractPath(fullfn))
        Return New System.IO.FileStream(fullfn, mode, acc, share)
    End Function

    ''' <summary>
    ''' Retrieves the file stream, we do <b>not</b> create the path if it doesn't exist
    ''' </summary>
    ''' <param name="fn">session-relative filename</param>
    ''' <param name="mode">FileMode</param>
    ''' <param name="acc">FileAccess</param>
    ''' <param name="share">FileShare</param>
    ''' <returns></returns>
    ''' <exception cref="System.IO.FileNotFoundException">Thrown if the file is not found - the caller needs to catch this or retrieve the file from another location</exception>
    Public Shared Function FileStream(ByVal fn As String, ByVal mode As System.IO.FileMode, ByVal acc As System.IO.FileAccess, ByVal share As System.IO.FileShare) As System.IO.Stream
        Return New System.IO.FileStream(ResolveFilename(fn), mode, acc, share)
    End Function

    Public Shared Function FileToString(ByVal iFn As String) As String
        ' StreamReader detects a byte order mark and otherwise reads as UTF-8.
        Dim sr As New System.IO.StreamReader(ResolveFilename(iFn))
        FileToString = sr.ReadToEnd
        sr.Close()
    End Function
    Public Shared Function FileToStringFN(ByVal iFullname As String) As String
        Dim sr As New System.IO.StreamReader(iFullname)
        FileToStringFN = sr.ReadToEnd
        sr.Close()
    End Function

    Public Shared Sub StringToFile(ByVal fn As String, ByVal iString As String)
        ' FileMode.Create truncates an existing file. StreamWriter writes UTF-8 by default while
        ' GetTextReader reads with the ANSI code page, so non-ASCII text reads back differently
        ' through the two paths.
        Dim rw As New System.IO.StreamWriter(FileStreamSafeCreating(fn, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Write))
        rw.Write(iString)
        rw.Close()
    End Sub

    Public Shared Sub StringToFileFN(ByVal fullfn As String, ByVal iString As String)
        Dim rw As New System.IO.StreamWriter(FileStreamSafeCreatingFN(fullfn, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.Write))
        rw.Write(iString)
        rw.Close()
    End Sub

    Public Shared Sub AppendStringToFile(ByVal fn As String, ByVal iString As String)
        Dim rw As New System.IO.StreamWriter(FileStreamSafeCreating(fn, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.Write))
        rw.Write(iString)
        rw.Close()
    End Sub
    Public Shared Sub AppendStringToFileFN(ByVal fullfn As String, ByVal iString As String)
        ' Closing the writer also closes fs, so the second Close has no further effect.
        Dim fs As System.IO.Stream = FileStreamSafeCreatingFN(fullfn, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.Write)
        Dim rw As New System.IO.StreamWriter(fs)
        rw.Write(iString)
        rw.Close()
        fs.Close()
    End Sub

    Public Shared Function FileToByteArr(ByVal iFn As String) As Byte()
        Return FileToByteArrFN(BExFileServices.ResolveFilename(iFn))
    End Function
    Public Shared Function FileToByteArrFN(ByVal iFullname As String) As Byte()
        Dim fs As System.IO.FileStream
        ' The file is opened for reading only and shares read access. The length is cast to
        ' Integer, so the whole file must fit in one array below 2 GB.
        fs = New System.IO.FileStream(iFullname, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
        Dim ret() As Byte
        ret = CType(Array.CreateInstance(GetType(Byte), fs.Length), Byte())
        fs.Read(ret, 0, CInt(fs.Length))
        fs.Close()
        Return ret
    End Function

    ''' <summary>
    ''' Writes the bytes to the session-relative file fn, replacing any existing file.
    ''' </summary>
    Public Shared Sub ByteArrToString(ByVal fn As String, ByVal iByteArr() As Byte)
        ByteArrToFileFN(ResolveFilename(fn), iByteArr)
    End Sub
    Public Shared Sub ByteArrToFileFN(ByVal fullfn As String, ByVal iByteArr() As Byte)
        Dim fs As IO.FileStream = FileStreamSafeCreatingFN(fullfn, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.Write)
        fs.Write(iByteArr, 0, iByteArr.Length)
        fs.Close()
    End Sub

    ''' <summary>
    ''' Checks for the existence of a file
    ''' </summary>
    ''' <param name="ifn"></param>
    ''' <returns></returns>
    Public Shared Function FileExists(ByVal ifn As String) As Boolean
        Dim fullfn As String = ResolveFilename(ifn)
        Return System.IO.File.Exists(fullfn)
    End Function
    ''' <summary>
    ''' Checks for the existence of a file
    ''' </summary>
    ''' <param name="iFullName">Name of the file, in fullname form</param>
    ''' <returns></returns>
    Public Shared Function FileExistsFN(ByVal iFullName As String) As Boolean
        Return System.IO.File.Exists(iFullName)
    End Function

    ''' <summary>
    ''' Retrieves the length of the file in bytes
    ''' </summary>
    ''' <param name="fn"></param>
    ''' <returns></returns>
    Public Shared Function FileLength(ByVal fn As String) As Long
        Dim fs As System.IO.FileStream
        ' Sharing ReadWrite lets the length be read while another process has the file open for
        ' writing.
        fs = System.IO.File.Open(ResolveFilename(fn), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        FileLength = fs.Length
        fs.Close()
    End Function

    ''' <summary>
    ''' The Local Directory Stack
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared mLocalDirStack As Stack = New Stack
    ''' <summary>
    ''' Moves to the local dir of the given filename (removing the final filename part) and pushes the current dir on the local
    ''' directory stack
    ''' </summary>
    ''' <param name="fn">file (session-relative) that tells us where to push the directory to</param>
    ''' <remarks></remarks>
    Public Shared Sub PushToLocalDir(ByVal fn As String)
        PushToLocalDirFN(ResolveFilename(fn))
    End Sub
    ''' <summary>
    ''' Moves to the local dir of the given filename (removing the final filename part) and pushes the current dir on the local
    ''' directory stack
    ''' </summary>
    ''' <param name="fullFN">file name with absolute path from windows root</param>
    ''' <remarks></remarks>
    Public Shared Sub PushToLocalDirFN(ByVal fullFN As String)
        Try
            ' The push happens before the directory change, so every push still pairs with one pop
            ' even when the change fails. The current directory and this stack are process-wide.
            mLocalDirStack.Push(IO.Directory.GetCurrentDirectory)
            If fullFN <> String.Empty Then
                IO.Directory.SetCurrentDirectory(fullFN)
            End If
        Catch ex As System.Exception
            BExTrace.WriteException(" ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Just goes to the directory before we had "PUSHED" the current dir 
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub PopLocalDir()
        Dim str As String
        Try
            ' Popping an empty stack throws InvalidOperationException. Catching it makes an
            ' unmatched pop a no-op.
            str = CType(mLocalDirStack.Pop(), String)
            If str <> String.Empty Then
                IO.Directory.SetCurrentDirectory(str)
            End If
        Catch e As InvalidOperationException
            ' You know.... empty stack or like ;-)
        End Try
    End Sub
    ''' <summary>
    ''' Executes the specified Batch file in a shell in a blocking manner.
    ''' the fn must be session relative.
    ''' the execution will set the current directory to the one contaning the fb and then revert it....
    ''' </summary>
    ''' <param name="fn">Full path of the batch file to execute.</param>
    ''' <returns></returns>
    Public Shared Function ExecuteBatch(ByVal fn As String, Optional ByVal iMaskByQuotes As Boolean = True) As Integer
        Try
            PushToLocalDir(ExtractPath(fn))
            Dim sExecuteString As String
            If iMaskByQuotes Then
                ' The quotes keep a path with spaces as a single command token.
                sExecuteString = """"
                sExecuteString = sExecuteString & ResolveFilename(fn) ' mentioned as must by the Excel guys
                sExecuteString = sExecuteString & """"
            Else
                sExecuteString = ResolveFilename(fn) ' mentioned as must by the Excel guys'
            End If
            ' Shell blocks for up to 30000 ms with a hidden window.
            Return Shell(sExecuteString, AppWinStyle.Hide, True, 30000)
        Catch ex As Exception
            BExTrace.WriteException("ExecutePath", ex)
            Return -1
        Finally
            PopLocalDir()
        End Try
    End Function

    ''' <summary>
    ''' Executes the specified  file in a shell in a blocking manner.
    ''' the fn must be session relative.
    ''' the execution will set the current directory to the one contaning the fb and then revert it....
    ''' </summary>
    ''' <param name="iFilename">Full path of the batch file to execute.</param>
    ''' <param name="iArgs">Full path of the batch file to execute.</param>
    ''' <param name="iMaskByQuotes">If this is true we enclose the filename in double quotes</param>
    ''' <returns></returns>
    Public Shared Function ExecuteBatchFN(ByVal iFilename As String, _
        Optional ByVal iArgs As String = "", _
        Optional ByVal iMaskByQuotes As Boolean = True, _
        Optional ByVal iTimeoutMillisec As Integer = 5000) _
        As Integer
        Dim sExecuteString As String
        Try
            PushToLocalDirFN(ExtractPath(iFilename))
            sExecuteString = iFilename & " " & iArgs
            If iMaskByQuotes Then
                ' The quoted form puts the arguments after the closing quote, e.g. "C:\a
                ' b\run.bat" -x.
                sExecuteString = """" & iFilename & """ " & iArgs
            Else
                sExecuteString = iFilename & " " & iArgs
            End If
            ' With Wait set, Shell returns 0 when the process ended within the timeout and the
            ' process ID when it is still running. A missing file returns -1 instead of throwing.
            Return Shell(sExecuteString, AppWinStyle.Hide, True, iTimeoutMillisec)
        Catch ex As System.IO.FileNotFoundException
            BExTrace.WriteException("$ File not found:" & sExecuteString, ex)
            Return -1
        Catch ex As Exception
            BExTrace.WriteException("ExecutePath", ex)
            Throw ex
        Finally
            PopLocalDir()
        End Try
    End Function
    ''' <summary>
    ''' The current directory is not changed here, so a relative iFilename resolves against whatever
    ''' directory is current.
    ''' </summary>
    Public Shared Function ExecuteBatchRelative(ByVal iFilename As String) As Integer
        Try
            Return Shell(iFilename, AppWinStyle.Hide, True, 30000)
        Catch ex As Exception
            BExTrace.WriteException("ExecutePath", ex)
            Throw ex
        Finally

        End Try
    End Function

#End Region

#End Region

#Region "Filename Parsing and Directory Operations"

    ''' <summary>
    ''' Creates a directory recursively; 
    ''' </summary>
    ''' <param name="fullpath">absolute path to create; use proper directory separator</param>
    Public Shared Sub CreatePathFull(ByVal fullpath As String)
        BExTrace.WriteLine("Creating Full Path " + fullpath)
        ' Nothing or "" does nothing. Directory.CreateDirectory also creates missing parents and
        ' does nothing for an existing folder.
        If fullpath Is Nothing OrElse fullpath = "" Then Return

        IO.Directory.CreateDirectory(fullpath)
    End Sub

    ''' <summary>
    ''' Creates a directory recursively; failures are traced and rethrown.
    ''' </summary>
    ''' <param name="iFullpath">absolute path to create</param>
    ''' <remarks></remarks>
    Public Shared Sub CreatePathFN(ByVal iFullpath As String)
        BExTrace.WriteLine("Creating Full Path " + iFullpath)
        ' Same as CreatePathFull, but a failure is traced and then rethrown to the caller.
        If iFullpath Is Nothing OrElse iFullpath = "" Then Return

        Try
            IO.Directory.CreateDirectory(iFullpath)
        Catch ex As Exception
            BExTrace.WriteException("$ Unable to create Directory " + iFullpath, ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Creates a path on the current root
    ''' </summary>
    ''' <param name="iPath">session-relative path that is to be created</param>
    Public Shared Sub CreatePath(ByVal iPath As String)
        CreatePathFull(ResolveFilename(iPath))
    End Sub

    ''' <summary>
    ''' checks whether a given path exists; if not, create it
    ''' </summary>
    ''' <param name="iPath">session-relative path to check or create</param>
    Public Shared Sub AssurePathExists(ByVal iPath As String)
        CreatePath(iPath)
    End Sub

    ''' <summary>
    ''' checks whether a given path exists; if not, create it
    ''' </summary>
    ''' <param name="iFullPathFN">absolute (full) path to check or create</param>
    Public Shared Sub AssurePathExistsFN(ByVal iFullPathFN As String)
        CreatePathFN(iFullPathFN)
    End Sub

    ''' <summary>
    ''' Synchronizes one Directory with another
    ''' </summary>
    ''' <param name="ifromDirectoryFN"></param>
    ''' <param name="iToDirectoryFN"></param>
    ''' <param name="iRecursive"></param>
    ''' <param name="RemoveMissing"></param>
    ''' <remarks></remarks>
    Public Shared Sub SynchronizeDirectoriesFN(ByVal ifromDirectoryFN As String, ByVal iToDirectoryFN As String, _
                                               Optional ByVal iRecursive As Boolean = False, _
                                               Optional ByVal RemoveMissing As Boolean = False)
        Dim fi As System.IO.FileInfo ' Actually created Later
        Dim sfns As String
        Dim alist As ArrayList = BExDirectoryServices.GetFiles(ifromDirectoryFN, "*.*", iRecursive, 0)
        CreatePathFN(iToDirectoryFN)
        For Each sfns In alist
            Try
                Try
                    ' Attributes such as read-only are cleared so the overwriting copy is allowed.
                    ' A target that does not exist yet is expected and ignored.
                    System.IO.File.SetAttributes(mCreateFile2(ifromDirectoryFN, iToDirectoryFN, sfns), IO.FileAttributes.Normal)
                Catch ex As System.IO.FileNotFoundException ' or someone preempted..... who cares .... fine
                Catch ex As Exception
                    BExTrace.WriteException("$ syndir set attrib to normal: " & iToDirectoryFN & sfns, ex)
                End Try
                fi = New System.IO.FileInfo(sfns)
                If BExTrace.TrcApp.TraceInfo Then
                    System.Diagnostics.Trace.Assert(fi.FullName.StartsWith(ifromDirectoryFN))
                End If
                ' The target is the to-directory plus the part of the source full name after the
                ' from-directory. Both must end with a separator, and the from-directory must
                ' match FileInfo.FullName exactly. Example: from "C:\a\", file "C:\a\sub\x.txt",
                ' to "D:\b\" gives "D:\b\sub\x.txt". Existing files are overwritten.
                System.IO.File.Copy(sfns, iToDirectoryFN & fi.FullName.Substring(ifromDirectoryFN.Length), True)

            Catch ex As System.IO.DirectoryNotFoundException
                ' A missing target subfolder is created and the copy is retried once. Per-file
                ' failures are traced and the loop continues, so only CreatePathFN above can throw
                ' out of this sub.
                AssurePathExistsFN(ExtractPathFull(iToDirectoryFN & fi.FullName.Substring(ifromDirectoryFN.Length)))
                Try
                    System.IO.File.Copy(sfns, iToDirectoryFN & fi.FullName.Substring(ifromDirectoryFN.Length), True)

                Catch ex1 As Exception
                    BExTrace.WriteException("$Copy File " & sfns & " from " & ifromDirectoryFN & " to " & iToDirectoryFN & " failed", ex)
                End Try
            Catch ex As Exception
                BExTrace.WriteException("$Copy File " & sfns & " from " & ifromDirectoryFN & " to " & iToDirectoryFN & " failed", ex)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Compares Two files by lenth and then byte by byte
    ''' </summary>
    ''' <param name="iFn1"></param>
    ''' <param name="iFn2"></param>
    ''' <returns>EQUALS = 0
    '''         Length differences = 1
    '''         Contant Difference = 2
    '''         File 1 or File 2 cannot be opened = -1
    ''' </returns>
    ''' <remarks></remarks>
    Public Shared Function CompareFiles(ByVal iFn1 As String, ByVal iFn2 As String) As Integer
        ' The result stays -1 if either file cannot be opened. Different lengths give 1 without
        ' reading any content, and the loop stops at the first differing byte with 2.
        CompareFiles = -1
        Try
            Dim br1 As New System.IO.BinaryReader(New System.IO.FileStream(iFn1, System.IO.FileMode.Open, System.IO.FileAccess.Read))
            Try
                Dim br2 As New System.IO.BinaryReader(New System.IO.FileStream(iFn2, System.IO.FileMode.Open, System.IO.FileAccess.Read))
                Try
                    If br1.BaseStream.Length = br2.BaseStream.Length Then
                        CompareFiles = 0
                        While CompareFiles = 0 AndAlso br1.BaseStream.Position < br1.BaseStream.Length
                            If br1.ReadByte <> br2.ReadByte Then
                                CompareFiles = 2
                            End If
                        End While

                    Else
                        CompareFiles = 1
                    End If
                Catch ex As Exception
                    CompareFiles = -1
                Finally
                    br2.Close()
                End Try
            Catch ex As System.Exception
                BExTrace.WriteException("open fn2", ex)
            Finally
                br1.Close()
            End Try
        Catch ex As Exception
        End Try

    End Function
    Private Shared Function CompRet2String(ByVal iCOmpret As Integer) As String
        Select Case iCOmpret
            Case 0
                Return "EQUAL "
            Case 1
                Return "LENGTH"
            Case 2
                Return "LENOKDIFF"
            Case -1
                Return "FN1NOOPEN"
            Case -2
                Return "FN2NOOPEN"
            Case Else
                Return "ERRCMP"
        End Select
    End Function
    ''' <summary>
    ''' Computes the File in the Target Directory 2 from the dir1 file and the dir 1 file
    ''' </summary>
    ''' <param name="idir1"></param>
    ''' <param name="idir2"></param>
    ''' <param name="ifn1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function mCreateFile2(ByVal idir1 As String, ByVal idir2 As String, ByVal ifn1 As String) As String
        ' ifn1 must start with idir1. Example: "C:\a\", "D:\b\" and "C:\a\x\y.txt" give
        ' "D:\b\x\y.txt".
        Return idir2 & ifn1.Substring(idir1.Length)
    End Function
    ''' <summary>
    ''' Compares two drectories
    ''' unfortunate, but it seems to be needed in several space: So we implement a comapre algorithm here....
    ''' </summary>
    ''' <param name="ifromDirectoryFN">first directory to compare</param>
    ''' <param name="iToDirectoryFN">Second directory for comparison</param>
    ''' <param name="iRecursive">Recurse?</param>
    ''' <param name="iTWLog">A Textwriter to report about the differences</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CompareDirectores(ByVal ifromDirectoryFN As String, ByVal iToDirectoryFN As String, _
                                               Optional ByVal iRecursive As Boolean = False, _
                                               Optional ByVal iTWLog As System.IO.TextWriter = Nothing) _
                                               As Integer
        Dim sfns As String
        Dim alist As ArrayList = BExDirectoryServices.GetFiles(ifromDirectoryFN, "*", iRecursive, 0)
        Dim iret As Integer = 0
        ' The second folder is created if it is missing, so a comparison against it reports every
        ' file with -1.
        CreatePathFN(iToDirectoryFN)
        For Each sfns In alist
            ' Compare the Files...
            Dim sfile2 As String = mCreateFile2(ifromDirectoryFN, iToDirectoryFN, sfns)
            Dim icomp As Integer = CompareFiles(sfns, sfile2)
            If icomp <> 0 Then
                If Not iTWLog Is Nothing Then

                    iTWLog.WriteLine(icomp.ToString & " - " & CompRet2String(icomp) & "  : " & vbCrLf & sfns & vbCrLf & sfile2 & vbCrLf)
                End If
                iret = icomp
            End If
        Next

      
        ' The reverse pass only counts negative results, i.e. files that exist only in the second
        ' folder. Content differences were already reported in the first pass. The returned code
        ' is the last non-zero one seen, not the most severe.
        alist = BExDirectoryServices.GetFiles(iToDirectoryFN, "*", iRecursive, 0)

        For Each sfns In alist
            ' Compare the Files...
            Dim sfile2 As String = mCreateFile2(iToDirectoryFN, ifromDirectoryFN, sfns)
            Dim icomp As Integer = CompareFiles(sfns, sfile2)
            If icomp < 0 Then
                If Not iTWLog Is Nothing Then
                    iTWLog.WriteLine(icomp.ToString & " - " & CompRet2String(icomp) & "  : " & vbCrLf & sfns & vbCrLf & sfile2 & vbCrLf)
                End If
                iret = icomp
            End If
        Next
        Return iret
    End Function

    ''' <summary>
    ''' Removes a directory on the current root with clearing permissions as needed.
    ''' </summary>
    ''' <param name="iDirectoryFN">FN of the directory to be cleaned off.</param>
    Public Shared Sub RemoveDirForcedFN(ByVal iDirectoryFN As String)
        Dim sfns As String

        ' Files are listed recursively, and the final Directory.Delete removes the remaining
        ' subfolders as well. A failure of that delete is traced, not thrown.
        Dim alist As ArrayList = BExDirectoryServices.GetFiles(iDirectoryFN, "*.*", True, 0)
        For Each sfns In alist
            Try
                Try
                    System.IO.File.SetAttributes(sfns, IO.FileAttributes.Normal)
                Catch ex As Exception
                    BExTrace.WriteException("$set attrib to normal: " & iDirectoryFN & sfns, ex)
                End Try
                System.IO.File.Delete(sfns)
            Catch ex As Exception
                BExTrace.WriteException("$Removal of file  " & sfns, ex)
            End Try
        Next
        Try
            IO.Directory.Delete(iDirectoryFN, True)
        Catch ex As Exception
            BExTrace.WriteException("$Removal of Directory failed  " & iDirectoryFN, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cleans off utility/temporary directories in the session space with clearing permission with removing the command dir
    ''' </summary>
    ''' <param name="iDirectoryFN">session-relative directory to be cleaned off.</param>
    Public Shared Sub CleanDirForcedFN(ByVal iDirectoryFN As String, Optional ByVal iRecursive As Boolean = False)
        Dim sfns As String
        Dim alist As ArrayList = BExDirectoryServices.GetFiles(iDirectoryFN, "*.*", iRecursive, 0)
        ' The folder is created if missing and then kept. Only the files listed beforehand are
        ' deleted, and errors are traced per file.
        CreatePathFN(iDirectoryFN)
        For Each sfns In alist
            Try
                Try
                    System.IO.File.SetAttributes(sfns, IO.FileAttributes.Normal)
                Catch ex As Exception
                    BExTrace.WriteException("$ syndir set attrib to normal: " & iDirectoryFN & sfns, ex)
                End Try
                System.IO.File.Delete(sfns)
            Catch ex As Exception
                BExTrace.WriteException("$Deletion of file" & sfns & " from " & iDirectoryFN & " failed", ex)
            End Try
        Next
    End Sub

    Public Shared Sub RemoveFileForcedFN(ByVal iFileFN As String)
        ' A missing file is a no-op. Every other failure is traced and never thrown.
        If Not (IO.File.Exists(iFileFN)) Then Exit Sub
        Try

            Try
                System.IO.File.SetAttributes(iFileFN, IO.FileAttributes.Normal)
            Catch ex As Exception
                BExTrace.WriteException("$ syndir set attrib to normal: " & iFileFN, ex)
            End Try
            System.IO.File.Delete(iFileFN)
        Catch ex As Exception
            BExTrace.WriteException("$Deletion of file" & iFileFN & " failed", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Files are transfered via IE - and IE does not disoract filenames on conversion into / to URLs.
    ''' However, here we represent filename-URLs....
    ''' </summary>
    ''' <param name="fn">session-relative filename</param>
    ''' <returns>File-URL for resolved filename</returns>
    Public Shared Function ResolveFilenameAsURL(ByVal fn As String) As String
        Dim str As String
        str = ResolveFilename(fn)
        ' No escaping is done here, so spaces stay as they are. FileNameToURLFn turns them into
        ' "%20".
        Return "file://" + str
    End Function

#Region "Urn Handling"

    ''' <summary>
    ''' Returns the absolute path for a given file (full path is its own path)
    ''' </summary>
    ''' <param name="iFN"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ResolveFilenameSafe(ByVal iFN As String) As String
        ' The checks run in this order: registered URN prefix, then UNC ("\\" or "//"), then a
        ' drive letter. Anything else is taken as relative to the root. Example: "C:\x.txt" is
        ' returned as is, and "a\b.txt" becomes root + "a\b.txt". "C:" alone has length 2 and is
        ' treated as relative.
        Dim sResolvedName As String
        sResolvedName = ResolveBWURN(iFN)
        If Not sResolvedName Is Nothing Then
            Return sResolvedName
        End If
        If iFN.StartsWith("\\") OrElse iFN.StartsWith("//") Then Return iFN
        If iFN.Length > 2 AndAlso iFN(1) = ":" Then Return iFN
        Return CurrentRootFN + iFN
    End Function

    ''' <summary>
    ''' Turns a session-realtive filename into an absolute path
    ''' </summary>
    ''' <param name="fn">session-relative path into our session file directory</param>
    ''' <returns>the full-path (absolute path) to the desired file in our session directory</returns>
    Public Shared Function ResolveFilename(ByVal fn As String) As String
        Dim sResolvedName As String
        ' Unlike ResolveFilenameSafe, absolute paths are not detected here; anything that is not a
        ' URN is appended to the root.
        sResolvedName = ResolveBWURN(fn)
        If sResolvedName Is Nothing Then
            Return (CurrentRootFN + fn)
        Else
            Return sResolvedName
        End If
    End Function

    ''' <summary>
    ''' UnResolves filename into session relative 
    ''' </summary>
    ''' <param name="iFullfn">absolute path in our session file directory</param>
    ''' <returns>the session-relative filename, or the input if it is not in our session directory</returns>
    Public Shared Function UnResolveFilename(ByVal iFullfn As String) As String
        ' This is a case-sensitive prefix match against the normalized root. A path that differs
        ' only in letter case or separator style is returned unchanged.
        If iFullfn.StartsWith(CurrentRootFN) Then
            Dim ret As String = iFullfn.Substring(CurrentRootFN.Length)
            BExTrace.WriteLine("Unresolved " & iFullfn & " to " & ret)
            Return ret
        End If
        BExTrace.WriteLine("Unresolve failed " & iFullfn & " to " & iFullfn)
        Return iFullfn
    End Function

#End Region

    ''' <summary>
    ''' returns the session-relative path of the given filename - 
    ''' ie. if the filename is "/bw/file/test/print.1.gif", the path is "/bw/file/test"
    ''' </summary>
    ''' <param name="fn">session-relative filename</param>
    ''' <returns>session-relative path</returns>
    ''' <remarks>
    ''' returns string-empty for the root directory.<br/>
    ''' The same applies for a path containing String.Empty or object not existent.<br/>
    ''' </remarks>
    Public Shared Function ExtractPath(ByVal fn As String) As String
        RectifyDirSep(fn)
        ' The "> 0" test means a separator at index 0 counts as none, so "\a.txt" gives "". The
        ' result keeps its trailing separator and uses backslashes. Example:
        ' "/bw/file/test/print.1.gif" gives "\bw\file\test\".
        If fn.LastIndexOf(cDirSep) > 0 Then
            Return (fn.Substring(0, fn.LastIndexOf(cDirSep) + 1))
        Else
            Return ("")
        End If
    End Function

    ''' <summary>
    ''' returns the session-relative path of the given filename - 
    ''' ie. if the filename is "/bw/file/test/print.1.gif", the path is "/bw/file/test"
    ''' </summary>
    ''' <param name="Fullfn">filename with absolute paths to consider</param>
    ''' <returns>absolute path</returns>
    ''' <remarks>
    ''' returns string-empty for the root directory.<br/>
    ''' The same applies for a path containing String.Empty or object not existent.<br/>
    ''' </remarks>
    Public Shared Function ExtractPathFull(ByVal Fullfn As String) As String
        RectifyDirSep(Fullfn)
        If Fullfn.LastIndexOf(cDirSep) > 0 Then
            Return (Fullfn.Substring(0, Fullfn.LastIndexOf(cDirSep) + 1))
        Else
            Return ("")
        End If
    End Function

    ''' <summary>
    ''' filename of a path/filename path
    ''' </summary>
    ''' <param name="fn">filename with (or without) path to extract</param>
    ''' <returns>filename</returns>
    ''' <remarks>
    ''' if the filename is "/bw/file/test/print.1.gif", the filename is "print.1.gif"<br/>
    ''' May contain one "." to separate the filename "main body" and the "extension"
    ''' </remarks>
    Public Shared Function ExtractFile(ByVal fn As String) As String
        RectifyDirSep(fn)
        ' Only a separator after index 0 splits, so "\a.txt" is returned whole. Example:
        ' "bw/file/print.1.gif" gives "print.1.gif".
        If fn.LastIndexOf(cDirSep) > 0 Then
            Return (fn.Substring(fn.LastIndexOf(cDirSep) + 1))
        Else
            Return (fn)
        End If
    End Function

    ''' <summary>
    ''' filename of a path/filename path
    ''' </summary>
    ''' <param name="fn">filename with (or without) path to extract</param>
    ''' <returns>filename</returns>
    ''' <remarks>
    ''' if the filename is "/bw/file/test/print.1.gif", the filename is "print.1.gif"<br/>
    ''' May contain one "." to separate the filename "main body" and the "extension"
    ''' </remarks>
    Public Shared Function ExtractFileName(ByVal fn As String) As String
        RectifyDirSep(fn)
        If fn.LastIndexOf(cDirSep) > 0 Then
            Return (fn.Substring(fn.LastIndexOf(cDirSep) + 1))
        Else
            Return (fn)
        End If
    End Function

    ''' <summary>
    ''' Enforces a different extension on a filename....
    ''' </summary>
    ''' <param name="iFileName">The Filename that may contain an extension</param>
    ''' <param name="iNewExtension">The Extension that is to apply</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ForceExtension(ByVal iFileName As String, ByVal iNewExtension As String) As String
        If iNewExtension = String.Empty Then Return iFileName
        If iFileName = String.Empty Then Return iFileName
        RectifyDirSep(iFileName)
        ' An extension without a leading dot gets one: "txt" becomes ".txt".
        If Not iNewExtension.StartsWith(".") Then
            iNewExtension = "." & iNewExtension
        End If
        ' Whichever comes last, a dot or a separator, decides the outcome. Example: "dir.v2\file"
        ' ends with a separator hit and becomes "dir.v2\file.txt". "a.b.c" with "txt" becomes
        ' "a.b.txt". A name starting with its only dot, such as ".cfg", is returned unchanged.
        Dim iPos As Integer = iFileName.LastIndexOfAny(New Char() {"."c, cDirSep})

        ' Check if we have no initial filename / corrupt filename
        ' and whether we find a separator at all.
        ' If yes then just add the Extension.
        If iPos = -1 OrElse iFileName(iPos) = cDirSep Then
            Return iFileName & iNewExtension
        End If
        If iPos = 0 Then ' Bit unsure....
            BExTrace.WriteLine("$ Bad Filename : " & iFileName)
            Return iFileName
        Else
            ' OK we are down to this option: Replace the file Extension.....
            Return iFileName.Substring(0, iPos) & iNewExtension

        End If
    End Function

    ''' <summary>
    ''' filename of a path/filename path
    ''' </summary>
    ''' <param name="fn">filename with (or without) path to extract</param>
    ''' <returns>filename</returns>
    ''' <remarks>
    ''' if the filename is "/bw/file/test/print.1.gif", the filename is "print.1"<br/>
    ''' with no "." to separate the filename "main body" and the "extension"
    ''' </remarks>
    Public Shared Function ExtractFileNameWithoutExtension(ByVal fn As String) As String
        Dim ret As String = ExtractFileName(fn)
        If ret = String.Empty Then Return ret
        RectifyDirSep(ret)
        ' Example: "print.1.gif" gives "print.1". A name with no dot is returned whole.
        Dim iPos As Integer = ret.LastIndexOfAny(New Char() {"."c, cDirSep})

        ' Check if we have no initial filename / corrupt filename
        ' and whether we find a separator at all.
        If iPos = -1 OrElse ret(iPos) = cDirSep Then
            Return ret
        End If
        If iPos = 0 Then ' Bit unsure....
            BExTrace.WriteLine("$ Bad Filename : " & ret)
            Return ret
        Else
            ' OK we are down to this option: Remove the file Extension.....
            Return ret.Substring(0, iPos)
        End If

    End Function


    ''' <summary>
    ''' converts a session-relative (path-less) filename into a "bwgif://" URN
    ''' </summary>
    ''' <param name="gifname">session-relative filename (path-less)</param>
    ''' <returns>the URN for the filename</returns>
    ''' <remarks></remarks>
    Public Shared Function BWFNgifToURN(ByVal gifname As String) As String
        Return "bwgif://" + gifname
    End Function

    ''' <summary>
    ''' Get the mime path in the session directory space as absolute path
    ''' </summary>
    ''' <returns>mime path</returns>
    Public Shared Function GetMimePathFN() As String
        Return ResolveFilename(cMIMEDIRPrefix)
    End Function

    ''' <summary>
    ''' Get the mime path in the session directory space (not rooted!)
    ''' </summary>
    ''' <returns>mime path</returns>
    Public Shared Function GetMimePath() As String
        Return cMIMEDIRPrefix
    End Function

    Private Shared smBWURNS As Hashtable = New Hashtable

    ''' <summary>
    ''' This returns the live table, not a copy. Entries added by callers change resolution
    ''' everywhere in the process.
    ''' </summary>
    Public Shared ReadOnly Property BExURNs() As Hashtable
        Get
            Return smBWURNS
        End Get
    End Property
    ''' <summary>
    ''' Tests whether a given Path might be an URN
    ''' </summary>
    ''' <param name="iPotentialBWURN"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsBWURN(ByVal iPotentialBWURN As String) As Boolean
        If iPotentialBWURN.StartsWith("bwgif://") Then Return True

        For Each oDE As DictionaryEntry In BExURNs
            If iPotentialBWURN.StartsWith(CStr(oDE.Key)) Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Resolves an URN into a filename under windows. Returns null if not found...
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function ResolveBWURN(ByVal iBWURN As String) As String
        For Each oDE As DictionaryEntry In BExURNs
            If iBWURN.StartsWith(CStr(oDE.Key)) Then
                ' The key is replaced by its folder and the rest is appended unchanged, so forward
                ' slashes after the prefix stay as they are.
                Return CStr(oDE.Value) & iBWURN.Substring(CStr(oDE.Key).Length)
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Strips the BWURN preamble.
    ''' </summary>
    ''' <param name="iBWURNPath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function StripBWURN(ByVal iBWURNPath As String) As String
        If IsBWURN(iBWURNPath) Then
            Return iBWURNPath.Substring(iBWURNPath.IndexOf("://") + 3)
        End If
        Return iBWURNPath
    End Function

    Public Shared Function ResolveBWURNSafe(ByVal iBWURN As String) As String
        Try
            Return ResolveBWURN(iBWURN)
        Catch ex As ArgumentException
            Return iBWURN
        End Try

    End Function

    ''' <summary>
    ''' verifies that a directory seperator within a path or filename is well-defined
    ''' defining further "DirSeparator" allows adaption to different OSs. - currently the WindowsServer DIRSEP is forced always.
    ''' </summary>
    ''' <param name="fn">potential local path or filename</param>
    ''' <remarks>
    ''' changes the directory separator in any instance of DIRSEPs to cDirSep in a given session-relative path or filename
    ''' </remarks>
    Public Shared Sub RectifyDirSep(ByRef fn As String)
        ' fn is ByRef. Nothing becomes "", so the callers that follow work on an empty string
        ' instead of Nothing.
        If fn Is Nothing OrElse fn.Length = 0 Then
            fn = ""
        Else
            fn = fn.Replace(cWrongDirSep, cDirSep)
        End If

    End Sub

    Public Shared Function RemoveTrailingSlash(ByVal iFoldername As String) As String
        RectifyDirSep(iFoldername)
        If iFoldername.EndsWith(cDirSep) Then
            Return iFoldername.Substring(0, iFoldername.Length - 1)
        End If
        Return iFoldername
    End Function

    ''' <summary>
    ''' converts the "Fullname URL" Filename into "Fullname Filename"
    ''' </summary>
    ''' <param name="ifullFNURL">inout fullname filename</param>
    ''' <returns>output fullname filename</returns>
    ''' <remarks>If the filename starts wit "file" it converts the "file://" string and replaces the canvasing characters</remarks>
    Public Shared Function FullFNURLtoFullFN(ByVal ifullFNURL As String) As String
        If ifullFNURL.StartsWith("file:///") Then
            Return ifullFNURL.Remove(0, "file:///".Length).Replace("%20", " ")
        ElseIf ifullFNURL.StartsWith("file://") Then
            Return ifullFNURL.Remove(0, "file://".Length).Replace("%20", " ")
        End If
        Return ifullFNURL.Replace("%20", " ")
    End Function

    ''' <summary>
    ''' Makes a filename to a file URL
    ''' </summary>
    ''' <param name="iFullFN">A fullname filename</param>
    ''' <returns>the URL System on Windows open, substituting canvas spaces</returns>
    ''' <remarks>Does currently not allow for "named anchors" in the URL</remarks>
    Public Shared Function FileNameToURLFn(ByVal iFullFN As String) As String
        Return "file://" + iFullFN.Replace(" ", "%20")
    End Function

#End Region

#Region "ForceReload File"

    Public Shared Function ForceReloadFile(ByVal fn As String) As Boolean
        BExTrace.WriteLine("ForceReloadFile :" + fn)

        Try
            CreatePath(ExtractPath(fn))
        Catch ex As Exception
            BExTrace.WriteException("ForceReloadFile: Exception when creating path", ex)
        End Try

        ' Each retrieve folder is tried in order, and the first successful copy wins and
        ' overwrites the local file. fn is appended directly, so each entry must end with a
        ' separator.
        For Each idir As String In BExFileServices.Retrievedirs
            Try
                System.IO.File.Copy(idir & fn, ResolveFilename(fn), True)
                Return True
            Catch ex As Exception
                BExTrace.WriteException("ForceReloadFile: Exception", ex)
            End Try
        Next
        Return False
    End Function

    Public Shared Function ForceReloadFileFN(ByVal fullfn As String) As Boolean
        BExTrace.WriteLine("ForceReloadFileFN :" + fullfn)
        ' This always reports that nothing was reloaded.
        Return False
    End Function

#End Region

#Region "CleanUp"

    ''' <summary>
    ''' Deletes the Complete Scratch directory
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CleanUpScratchDirectory()
        Try
            Dim sFullPath As String
            ' This deletes root\scratch recursively. Errors are traced, not thrown.
            sFullPath = ResolveFilename(cScratchDir)
            If System.IO.Directory.Exists(sFullPath) Then
                System.IO.Directory.Delete(sFullPath, True)
            End If
        Catch ex As Exception
            BExTrace.WriteException("$ ", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the Complete Trace directory
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub CleanUpTraceDirectory()
        Try
            Dim sFullPath As String
            sFullPath = ResolveFilename(cTraceDir)
            If System.IO.Directory.Exists(sFullPath) Then
                System.IO.Directory.Delete(sFullPath, True)
            End If
        Catch ex As Exception
            BExTrace.WriteException("$ ", ex)
        End Try
    End Sub


#End Region


#Region "Unique File Naming Code"
    Private Const cTraceDir As String = "trace"
    Private Const cScratchDir As String = "scratch"

    Private Shared keyscratchno, keysessionno, keytracedirno, keytraceno, keytempno As Integer

    Public Shared LastUniqueTraceDir As String = ""

    Public Shared Function GetScratchFilename(Optional ByVal extension As String = ".html") As String
        Dim iNum As Integer
        ' Interlocked.Increment keeps concurrent callers from getting the same number; Exchange
        ' only copies the new value into iNum. "{0,3:#}" right-aligns in three characters and the
        ' spaces become zeros: 7 gives "007", 42 gives "042", 1234 gives "1234".
        Interlocked.Exchange(iNum, Interlocked.Increment(keyscratchno))
        Return cScratchDir & "/scratch" & String.Format("{0,3:#}", iNum).Replace(" ", "0") & extension
    End Function

    Public Shared Function GetSessionFilename(Optional ByVal extension As String = ".html") As String
        Dim iNum As Integer
        Interlocked.Exchange(iNum, Interlocked.Increment(keysessionno))
        Return cScratchDir & "/session_" & String.Format("{0,3:#}", iNum).Replace(" ", "0") & extension
    End Function

    Public Shared Sub SetUniqueTraceDirNumber(ByVal iNum As Integer)
        ' The next GetUniqueTraceDir call returns iNum + 1.
        keytracedirno = iNum
    End Sub

    Public Shared Function GetUniqueTraceDir() As String
        ' Example: with the counter at 4 this returns "trace/trc_005\" and remembers it in
        ' LastUniqueTraceDir.
        keytracedirno += 1
        LastUniqueTraceDir = cTraceDir & "/trc_" & String.Format("{0,3:#}", keytracedirno).Replace(" ", "0") & cDirSep
        Return LastUniqueTraceDir
    End Function

    Public Shared Function GetUniqueTraceDir(ByVal foldernamepostfix As String) As String
        Dim sExtracted As String = ExtractFile(foldernamepostfix)
        keytracedirno += 1
        ' Only the last path component of the postfix is kept. Example: counter 4 and postfix
        ' "run/a" give "trace\trc_005a\".
        LastUniqueTraceDir = cTraceDir & cDirSep & "trc_" & String.Format("{0,3:#}", keytracedirno).Replace(" ", "0") & sExtracted & cDirSep
        Return LastUniqueTraceDir
    End Function

    Public Shared Function GetTraceDirFullRoot() As String
        Return ResolveFilename(cTraceDir)
    End Function

    Public Shared Function GetTraceKey(Optional ByVal root As String = "trace\", Optional ByVal extension As String = ".html") As String
        keytraceno += 1
        ' root is used as given, so it must end with a separator. Example: counter 11 gives
        ' "trace\trc_012.html".
        Return (root) + "trc_" + String.Format("{0,3:#}", keytraceno).Replace(" ", "0") + extension
    End Function

    Public Shared Function GetTempKey(Optional ByVal ifnInfix As String = "", Optional ByVal iExtension As String = ".xhtml") As String
        keytempno += 1
        ' The infix goes after the number. Example: counter 2 and infix "_x" give
        ' "temp/tmp_003_x.xhtml".
        Return "temp/" + "tmp_" + String.Format("{0,3:#}", keytempno).Replace(" ", "0") + ifnInfix + iExtension
    End Function

#End Region

#Region "TerminalServerStuff"
    Private Shared smTerminalServer As Boolean = True

    Public Shared Function IsTerminalServer() As Boolean
        Try
            ' Any value other than "", "0" or "false" (any case) means true. A failed read of the
            ' variable means false.
            Dim sTerminalServer As String = BExRegistryServices.GetEnvironmentVariableThrowing("TerminalServer")
            If sTerminalServer <> String.Empty _
                AndAlso sTerminalServer <> "0" _
                AndAlso sTerminalServer.ToLower <> "false" Then
                Return True
            End If
        Catch ex As Exception ' Well if that goes wrong
            Return False
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Retrieve the User Directory "safe"
    ''' if we can retrieve an absolute path, we retrieve a path
    ''' on the local drive the user has absolute rights on.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function SafeTerminalServerUserDirectory() As String
        BExTrace.WriteLine("$ Get Safe TS User Directory")
        Dim strHomeDrive As String
        ' The personal folder is the fallback when HOMEDRIVE is empty or cannot be read.
        Dim strRet As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        BExTrace.WriteLine("Environment.SpecialFolder: " & strRet)
        Try
            strHomeDrive = BExRegistryServices.GetEnvironmentVariableThrowing("HOMEDRIVE")
            BExTrace.WriteLine("$ Returning Homedrive & (""\"") : " & strHomeDrive)
            If strHomeDrive <> String.Empty Then

                ' A drive such as "H:" is returned as "H:\".
                If Not strHomeDrive.EndsWith(cDirSep) Then
                    Return strHomeDrive & cDirSep
                End If
                Return strHomeDrive
            End If
        Catch ex As Exception
            ' In this case leave: Return the not working
            ' "Personal Directory to shred the Home Drive
            ' configuration of the TS...
            Return strRet
        End Try
        Return strRet
    End Function
#End Region

#Region "XML Stuff for encodings"
    Public Shared Function ForceUTF8EncodingDeclarationinXML(ByVal iString As String) As String
        If iString = String.Empty Then Return iString
        ' A leading U+FEFF is removed. Then every lowercase "utf-16" in the whole text becomes
        ' "utf-8", not just the one in the declaration; "UTF-16" stays unchanged.
        If iString.Chars(0) = ChrW(&HFEFF) Then
            iString = iString.Substring(1)
        End If
        Return iString.Replace("utf-16", "utf-8")

    End Function
    ''' <summary>
    ''' Strips the BOM
    ''' </summary>
    ''' <param name="iString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function StripBOM(ByVal iString As String) As String
        If iString = String.Empty Then Return iString
        ' Only a byte order mark in the first character is removed.
        If iString.Chars(0) = ChrW(&HFEFF) Then
            Return iString.Substring(1)
        End If
        Return iString
    End Function
#End Region

End Class
