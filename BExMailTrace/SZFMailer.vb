' Sends error and feedback reports with throttling and unpacks the archives they produce. The
' shared entry point checks a per-session count and a time gap. It then shows a modal progress
' form while a background thread runs the nested collector. The collector gathers the trace files
' newest first within a size budget, builds the report text, and writes the files one after
' another into a single BExHEncDec archive. Send count and last-send time are shared across calls,
' and each call replaces the singleton's settings. Extract reads an archive back into a folder and
' rejects entry names that would land outside it.
Imports dramevel.bi.et.common.HEncDec

''' <summary>
''' Mailer for Feedback and Exceptions
''' </summary>
''' <remarks>Is taking care, that there is not unretrictedly much Error Mails</remarks>
Partial Public Class SZFMailer

    ''' <summary>
    ''' Instance for Singleton
    ''' </summary>
    Public Shared sMailer As SZFMailer

    ''' <summary>
    ''' Settings
    ''' </summary>
    Protected Setting As SZFSettings

    ''' <summary>
    ''' No Max Mails Send bevore Supression
    ''' </summary>
    ''' <remarks>means absolute maximum number of Mails per Session</remarks>
    Public Shared sNoMaxMailsPerSession As Integer = 2

    ''' <summary>
    ''' Last Time Mailed 
    ''' </summary>
    ''' <remarks>ignored for Feedback</remarks>
    Private Shared mLastMailed As DateTime

    ''' <summary>
    ''' Number of mails already sent in this session
    ''' </summary>
    ''' <remarks>the absolute number of Maisl is limited in a session to avoid flooding </remarks>
    Private Shared mNoMailed As Integer

    ''' <summary>
    ''' After this delta time a new error mail can be send, 
    ''' </summary>
    ''' <remarks>if there are several exceptions (more from same type), we want to send within a time always one mail</remarks>
    Public Shared sNoMaxDeltaMailMinutes As Integer = 5

    ''' <summary>
    ''' Mail Feedback 
    ''' </summary>
    Public Shared Sub MailFeedbackWAD(ByVal iMsg As String, ByVal iEx As Exception, Optional ByVal iSetting As SZFSettings = Nothing, Optional ByVal iWithTrace As Boolean = True, Optional ByVal iSubject As String = "Feedback")
        ' Passes True as the feedback flag, so the count limit and the time gap are skipped, but
        ' the send still adds to the session count that later error mails are checked against.
        MailTheMessWAD(iMsg, iEx, iSetting, iWithTrace, iSubject, True)
    End Sub

    ''' <summary>
    ''' The work
    ''' </summary>
    Public Shared Sub MailTheMessWAD(ByVal iMsg As String, ByVal iException As Exception, Optional ByVal iSetting As SZFSettings = Nothing, Optional ByVal iWithTrace As Boolean = True, Optional ByVal iSubject As String = "Error", Optional ByVal ifeedback As Boolean = False)
        ' The singleton is created lazily on first use and then reused for every later report.
        If sMailer Is Nothing Then sMailer = New SZFMailer
        ' Settings are replaced on every call, so a call without settings drops any settings
        ' passed by an earlier call and uses fresh defaults.
        If iSetting Is Nothing Then
            sMailer.Setting = New SZFSettings
        Else
            sMailer.Setting = iSetting
        End If
        If Not ifeedback Then
            ' With the default limit of 2, a third error report is dropped for the rest of the
            ' process, whether the first two were errors or feedback.
            If mNoMailed >= sNoMaxMailsPerSession Then Exit Sub
            ' mLastMailed starts as DateTime.MinValue, so the first delta is huge and always
            ' passes. With the default of 5 minutes, an error 3 minutes after a send is dropped,
            ' and one 6 minutes after is sent.
            Dim lDelta As TimeSpan = New TimeSpan(DateTime.Now.Ticks - mLastMailed.Ticks)
            If lDelta.TotalMinutes > sNoMaxDeltaMailMinutes Then

            Else
                Exit Sub
            End If
        End If

        ' The count goes up before sending, so a send that throws still uses up one of the allowed
        ' mails.
        mNoMailed += 1
        sMailer.MailTheMess(iMsg, iException, iWithTrace, iSubject, ifeedback)
        ' The timestamp is set only after MailTheMess returns, so the gap is measured from the end
        ' of the previous report.
        mLastMailed = DateTime.Now

    End Sub

    Public Sub MailTheMess(ByVal iMsg As String, ByVal iEx As Exception, Optional ByVal iWithDump As Boolean = True, Optional ByVal iSubject As String = "Error", Optional ByVal iFeedback As Boolean = False)
        BExTrace.WriteLine("Start Mail Download")

        ' The progress form gets the settings through its constructor and again through its
        ' property before the collector thread starts.
        Dim lPS As New FrmSendErrorLog(Me.Setting)
        lPS.Setting = Setting

        lPS.Visible = False
        Dim lCollector As New SZFCollector(Me.Setting, lPS, iMsg, iEx, iWithDump, iSubject, iFeedback)
        ' The collector thread starts before ShowDialog, so the form must already exist when the
        ' worker first posts progress to it; IsBackground keeps the thread from holding the
        ' process open.
        lPS.CollectorThread = New System.Threading.Thread(AddressOf lCollector.ExecuteCollection)
        lPS.CollectorThread.IsBackground = True
        lPS.CollectorThread.Name = "SZFMailerCollector"
        lPS.CollectorThread.Start()
        ' ShowDialog blocks this caller until the form closes.
        lPS.ShowDialog()
        ' Join waits for the collector after the dialog closes, so the form is disposed only once
        ' the worker is done with it.
        If Not lPS.CollectorThread Is Nothing Then lPS.CollectorThread.Join()
        lPS.Dispose()
    End Sub

    Partial Private Class SZFCollector
        Private mSetting As SZFSettings
        Private mMsg As String
        Private mSubject As String
        Private mWithDump As Boolean = True
        Private mFeedback As Boolean = False
        Private mFrm As FrmSendErrorLog
        Private mEx As Exception
        Public Sizelimit As Integer

        Public Delegate Sub FHUpdatePGBar(ByVal NewPGValue As Integer)
        Public Delegate Sub FHPerformStep(ByVal iES As FrmSendErrorLog.EnumStep, ByVal iNr As Integer)
        Public Delegate Sub FHFinishDialog()

        ''' <summary>
        ''' Multiplier applied to EMailSizeLimit to get the byte budget for uncompressed trace files
        ''' in ZipFilesWAD.
        ''' </summary>
        Public Const ZIPFAC As Integer = 4

        ''' <summary>
        ''' Only stores its arguments; all the work happens in the methods the collector thread
        ''' calls later.
        ''' </summary>
        Public Sub New(ByVal iSetting As SZFSettings, ByVal iFrmSendErrorLog As FrmSendErrorLog, ByVal iMsg As String, ByVal iEx As Exception, Optional ByVal iWithDump As Boolean = True, Optional ByVal iSubject As String = "Error", Optional ByVal iFeedback As Boolean = False)
            mSetting = iSetting
            mMsg = iMsg
            mEx = iEx
            mFrm = iFrmSendErrorLog
            mWithDump = iWithDump
            mSubject = iSubject
            mFeedback = iFeedback
        End Sub

        Friend Shared Function InitializeOutlook() As Boolean
            On Error GoTo L1
            InitializeOutlook = True
L0:
            Exit Function
L1:
            InitializeOutlook = False
            Resume L0
        End Function

        Friend Shared Function CreateMail(ByVal astrRecip() As String, _
                        ByVal strSubject As String, _
                         ByVal strMessage As String, _
                        Optional ByVal astrAttachments As String = "", _
                         Optional ByVal iFrm As FrmSendErrorLog = Nothing) As Boolean

            MsgBox("Consider mailing " & strSubject & vbCrLf & strMessage & vbCrLf & astrAttachments)
        End Function

        ''' <summary>
        ''' The result starts as Nothing, and VB treats Nothing as an empty string, so the first
        ''' concatenation works. The first line is the message if there is one, otherwise the
        ''' exception text.
        ''' </summary>
        Public Function MailString(ByVal iMsg As String, ByVal iEx As Exception) As String
            If Not iMsg Is Nothing Then
                MailString &= "Message: " & iMsg & vbCrLf
            ElseIf Not iEx Is Nothing Then
                MailString &= iEx.Message & vbCrLf
            End If
            MailString &= "------------------------" & vbCrLf
            ' Adds the connection's long trace info when connected, otherwise a fixed Disconnected
            ' marker.
            If Communication.CommunicationFactory.Connected Then
                MailString &= "R/3 : " & Communication.CommunicationFactory.SAPConnection.TraceInfoStringLong & vbCrLf
            Else
                MailString &= "R/3 : Disconnected" & vbCrLf
            End If
            ' Writes the time three ways: local long date, local short time, then UTC short time.
            MailString &= "Time=" & DateTime.Now.ToLongDateString & "/" & System.DateTime.Now.ToShortTimeString & "/" & System.DateTime.Now.ToUniversalTime.ToShortTimeString & vbCrLf
            ' Path and Version describe the entry assembly of the process; PathEx and VersionEx
            ' describe the assembly holding this code.
            MailString &= "Path=" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetEntryAssembly.Location).FileName & vbCrLf
            MailString &= "Version=" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetEntryAssembly.Location).FileVersion & vbCrLf
            MailString &= "PathEx=" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileName & vbCrLf
            MailString &= "VersionEx=" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion & vbCrLf
            ' The full message and exception details repeat after the header, so the message can
            ' appear twice.
            If Not iMsg Is Nothing Then
                MailString &= "------------------------" & vbCrLf
                MailString &= "Message: " & iMsg & vbCrLf
            End If
            If Not iEx Is Nothing Then
                MailString &= "------------------------" & vbCrLf
                MailString &= "Exception: " & iEx.Message & vbCrLf
                MailString &= iEx.Source & vbCrLf
                MailString &= iEx.StackTrace & vbCrLf
            End If
            MailString &= "------------------------" & vbCrLf
            ' Ends with the last unique trace directory so the report can be matched to its folder
            ' on disk.
            MailString &= "LUTD: " & BExFileServices.LastUniqueTraceDir & vbCrLf

        End Function


        ' Name : ZipFilesWAD
        ' Function : Collects the Files to be zipped
        '
        Public Function ZipFilesWAD(ByVal iPS As FrmSendErrorLog) As ArrayList
            Dim lFil As String
            Dim lRoot As String
            Dim lDir As String = BExFileServices.LastUniqueTraceDir

            ' Adjust Zip filelist by size and life constraint
            Dim lCurrSize As Int64
            Dim li As Integer
            Dim lDirsAndFiles As ArrayList
            Dim lMaxSzInB As Int64

            lRoot = BExFileServices.GetTraceDirFullRoot()

            ' Takes every file under the trace root, recursively, as a candidate.
            lDirsAndFiles = BExDirectoryServices.GetFiles(lRoot, "*.*", True, 0)

            ' Create Array
            Dim lZipFileEntryList As New ArrayList(lDirsAndFiles.Count)

            ' Put Files into the List
            iPS.PerformStep(FrmSendErrorLog.EnumStep.Collect, 0)
            For Each lFil In lDirsAndFiles
                Try
                    ' A file that cannot be wrapped, for example one deleted meanwhile, is logged
                    ' and skipped so the rest still get collected.
                    lZipFileEntryList.Add(New SZFFileEntry(lFil))
                Catch ex As Exception
                    BExTrace.WriteLine("Add Entry Failed")
                    BExTrace.WriteException("Ad dEntry ", ex)
                End Try
            Next
            iPS.PerformStep(FrmSendErrorLog.EnumStep.Collect, 1)

            ' Adjust Name and Date for Trace file
            Dim lCTraceFN As String = BExTrace.GetTraceFileName
            ' Flushing first pushes buffered trace output into the live trace file before it is
            ' copied.
            Trace.Flush()
            If IO.File.Exists(lCTraceFN) Then
                Dim lTmpTraceFN As String = lCTraceFN & "x"
                ' A copy is packed instead of the open live file; the copy is listed for later
                ' cleanup.
                IO.File.Copy(lCTraceFN, lTmpTraceFN, True)
                mSetting.FileCleanupList.Add(lTmpTraceFN)
                ' The copy gets a date one hour in the future so that it sorts first, and is kept
                ' before all others by the size cut.
                lZipFileEntryList.Add(New SZFFileEntry(lTmpTraceFN, BExFileServices.ExtractFile(lTmpTraceFN), DateTime.Now.AddHours(1)))
            End If
            ' Newest first, so the size cut below drops the oldest files.
            lZipFileEntryList.Sort(New SZFFileEntry.FileEntryListCompareByDate(SZFFileEntry.FileEntryListCompareByDate.EnumDirection.Descending))
            iPS.PerformStep(FrmSendErrorLog.EnumStep.Collect, 2)

            ' Example: an EMailSizeLimit of 500 gives 500 * 4 * 1000 = 2,000,000 bytes.
            lMaxSzInB = CType(mSetting.EMailSizeLimit * ZIPFAC * 1000, Int64)
            ' Sums the file sizes in date order and stops at the first file that pushes the total
            ' over the budget. For sizes 800000, 900000 and 700000 and a budget of 2000000, the
            ' totals are 800000, 1700000 and 2400000, so it stops with li = 2.
            For li = 0 To lZipFileEntryList.Count - 1
                lCurrSize += (CType(lZipFileEntryList(li), SZFFileEntry)).fileInfo.Length
                If lCurrSize > lMaxSzInB Then
                    'Too long we skip the others
                    Exit For
                End If
            Next
            iPS.PerformStep(FrmSendErrorLog.EnumStep.Collect, 3)
            ' After a full loop VB leaves li equal to Count and nothing is removed; otherwise the
            ' file that crossed the budget and all older ones are removed, keeping two files in
            ' the example.
            If li < lZipFileEntryList.Count Then
                lZipFileEntryList.RemoveRange(li, lZipFileEntryList.Count - li)
            End If
            Return lZipFileEntryList
        End Function

        Public Class SZFFileEntry
            Implements IComparable
            Public Filename As String
            Public Storedname As String
            ''' <summary>
            ''' truedate is the real last write time written into the archive; fakedate is used only
            ''' for sort order.
            ''' </summary>
            Public truedate As DateTime
            Public fakedate As DateTime
            Public fileInfo As IO.FileInfo

            Public Overridable Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo

            End Function

            Public Class FileEntryListCompareByDate
                Implements IComparer
                Private mDir As Int32

                Public Enum EnumDirection
                    Ascending = 1
                    Descending = -1
                End Enum

                ''' <summary>
                ''' Ascending gives 1; every other value, including Descending, gives -1.
                ''' </summary>
                Public Sub New(ByVal i As EnumDirection)
                    If i = EnumDirection.Ascending Then
                        mDir = 1
                    Else
                        mDir = -1
                    End If
                End Sub

                Public Overridable Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
                    ' The result is multiplied by the direction, so for Descending a later
                    ' fakedate sorts earlier.
                    If (CType(x, SZFFileEntry)).fakedate < (CType(y, SZFFileEntry)).fakedate Then Return -mDir
                    If (CType(x, SZFFileEntry)).fakedate = (CType(y, SZFFileEntry)).fakedate Then Return 0
                    Return mDir
                End Function
            End Class

            Public Sub New(ByVal iFile As String)
                Filename = iFile
                fileInfo = New IO.FileInfo(Filename)
                truedate = fileInfo.LastWriteTime
                fakedate = fileInfo.LastWriteTime
            End Sub

            Public Sub New(ByVal iFile As String, ByVal iStoredName As String, ByVal iFakeDate As DateTime)
                Filename = iFile
                Storedname = iStoredName
                fileInfo = New IO.FileInfo(Filename)
                truedate = fileInfo.LastWriteTime
                fakedate = iFakeDate
            End Sub

            ''' <summary>
            ''' Orders entries by file size, smallest first.
            ''' </summary>
            Public Class FileEntryListCompareByLength
                Implements IComparer

                Public Overridable Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
                    If (CType(x, SZFFileEntry)).fileInfo.Length < (CType(y, SZFFileEntry)).fileInfo.Length Then Return -1
                    If (CType(x, SZFFileEntry)).fileInfo.Length = (CType(y, SZFFileEntry)).fileInfo.Length Then Return 0
                    Return 1
                End Function
            End Class
        End Class

        Public Function ZipFiles(ByVal iFileEntryList As ArrayList, ByVal iFrm As FrmSendErrorLog) As Boolean
            Dim li As Int32
            Dim lobj
            Dim lBinWriter As IO.BinaryWriter
            Dim lNumberEntries As Int32

            ' Rename 
            mSetting.MakeEMailFileName()

            ' Cleanup
            If IO.File.Exists(mSetting.LastEmailFN) Then IO.File.Delete(mSetting.LastEmailFN)
            lBinWriter = New IO.BinaryWriter(New IO.FileStream(mSetting.LastEmailFN, IO.FileMode.Create))

            Dim lUtraceDirRoot As String = BExFileServices.GetTraceDirFullRoot()
            Dim lFileEntry As SZFFileEntry

            ' Do it 
            For Each lobj In iFileEntryList
                ' The count goes up even for missing or failing files, so progress still reaches
                ' its end.
                lNumberEntries += 1
                Try
                    lFileEntry = CType(lobj, SZFFileEntry)
                    If IO.File.Exists(lFileEntry.Filename) Then
                        ' Entries without a stored name under the trace root are stored by their
                        ' path relative to that root; others keep Storedname as it is.
                        If lFileEntry.Storedname Is Nothing OrElse lFileEntry.Storedname = "" Then
                            If lFileEntry.Filename.StartsWith(BExFileServices.GetTraceDirFullRoot) Then
                                lFileEntry.Storedname = lFileEntry.Filename.Substring(lUtraceDirRoot.Length)
                            End If
                        End If
                        BExHEncDec.AddFile(lBinWriter, lFileEntry.Filename, lFileEntry.Storedname, lFileEntry.truedate)
                    End If
                    ' Sends at most one progress step per entry, while the step count is below
                    ' cENCSTEPS times the share of entries done. Example with 10 steps and 4
                    ' entries: the limits are 2, 5, 7 and 10, and li rises to 1, 2, 3 and 4.
                    If li < SZFSettings.cENCSTEPS * lNumberEntries \ iFileEntryList.Count Then
                        li += 1
                        ' BeginInvoke posts the step to the form's UI thread without waiting,
                        ' since this runs on the collector thread.
                        iFrm.BeginInvoke(New FHPerformStep(AddressOf iFrm.PerformStep), New Object() {FrmSendErrorLog.EnumStep.Zip, li})
                    End If
                Catch ex As IO.FileNotFoundException
                    BExTrace.WriteException("$ dump file", ex)
                Catch ex As Exception
                    BExTrace.WriteException("$ dump file", ex)
                End Try
            Next
            lBinWriter.Close()
            Return True
        End Function

        Public Shared Sub Extract(ByVal iFn As String, Optional ByVal iToDir As String = "c:/test/tx")
            Dim lBinWriter As IO.BinaryReader
            Dim lstrFN As String
            Dim ltrueDate As DateTime

            ' Adds a trailing separator so the later plain concatenation of folder and entry name
            ' forms a path.
            If Not iToDir.EndsWith(IO.Path.DirectorySeparatorChar.ToString) AndAlso Not iToDir.EndsWith(IO.Path.AltDirectorySeparatorChar.ToString) Then iToDir &= IO.Path.DirectorySeparatorChar.ToString
            lBinWriter = New IO.BinaryReader(New IO.FileStream(iFn, IO.FileMode.Open))
            Try

            ' Do it 
            While lBinWriter.BaseStream.Position + 2 < lBinWriter.BaseStream.Length
                lstrFN = BExHEncDec.ExtractFileName(lBinWriter)
                MsgBox(lstrFN)
                ' Every name is checked before anything is written; one bad name aborts the whole
                ' extraction with an IOException.
                If Not IsInsideFolder(iToDir, lstrFN) Then
                    lBinWriter.Close()
                    Throw New IO.IOException("Invalid entry name: " & lstrFN)
                End If
                ltrueDate = BExHEncDec.ExtractFile(lBinWriter, iToDir & lstrFN)
            End While
            Finally
                lBinWriter.Close()
            End Try
        End Sub

        Private Shared Function IsInsideFolder(ByVal iToDir As String, ByVal iFN As String) As Boolean
            ' A missing name is treated as empty, which resolves to the folder itself and passes.
            If iFN Is Nothing Then iFN = ""
            For Each lPart As String In iFN.Split(New Char() {IO.Path.DirectorySeparatorChar, IO.Path.AltDirectorySeparatorChar})
                ' Rejects any path segment made only of dots and spaces that holds "..", such as
                ' ".." or " ... ".
                If lPart.Trim().Trim("."c) = "" AndAlso lPart.Contains("..") Then Return False
            Next
            ' Second check: the resolved full path must begin with the resolved target folder,
            ' compared without regard to case.
            Return IO.Path.GetFullPath(iToDir & iFN).StartsWith(IO.Path.GetFullPath(iToDir), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class
End Class
