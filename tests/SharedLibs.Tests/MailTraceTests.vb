' Tests for the error-mail path. They point the file services' shared root at a temporary folder,
' seed two trace files, one of them in a subfolder, and let the mailer write its dump into a
' separate folder named by the settings. The dump is then unpacked entry by entry with the
' encoder's own readers and compared with the seeded texts. Further tests check that an error mail
' sent right after another mail writes no file, and that the size typed into the send-error-log
' dialog lands in the settings.
Imports dramevel.bi.et.common.BExMailTrace
Imports dramevel.bi.et.common.HEncDec

Public Class MailTraceTests

    ''' <summary>
    ''' Trace root with two trace files and a settings object whose dump file goes to its own folder.
    ''' </summary>
    Private Function PrepareTraces(ByRef eSetting As SZFSettings) As String
        Dim lRoot As String = NewTempDir()
        ' Setting the root moves the trace folder too, so the seeded files sit where the mailer
        ' collects them.
        BExFileServices.CurrentRootFN = lRoot
        Dim lTraceDir As String = BExFileServices.GetTraceDirFullRoot()
        IO.Directory.CreateDirectory(IO.Path.Combine(lTraceDir, "trc_001"))
        IO.File.WriteAllText(IO.Path.Combine(lTraceDir, "first.trc"), "alpha trace")
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.Combine(lTraceDir, "trc_001"), "second.trc"), "beta trace")
        eSetting = New SZFSettings
        eSetting.EMailDir = IO.Path.Combine(lRoot, "dump") & "/"
        IO.Directory.CreateDirectory(eSetting.EMailDir)
        Return lRoot
    End Function

    Private Function ReadDump(ByVal iDumpFN As String, ByVal iToDir As String) As Collections.Generic.Dictionary(Of String, String)
        Dim lFiles As New Collections.Generic.Dictionary(Of String, String)
        Using lReader As New IO.BinaryReader(IO.File.OpenRead(iDumpFN))
            ' Stops once two or fewer bytes remain, so trailing bytes are not read as another
            ' entry.
            While lReader.BaseStream.Position + 2 < lReader.BaseStream.Length
                Dim lName As String = BExHEncDec.ExtractFileName(lReader)
                ' Each entry is unpacked to a numbered file (0, 1, ...) so entries with the same
                ' name do not overwrite each other on disk.
                Dim lOut As String = IO.Path.Combine(iToDir, lFiles.Count.ToString)
                BExHEncDec.ExtractFile(lReader, lOut)
                ' Keys by bare file name: "trc_001\second.trc" becomes "second.trc"; a later entry
                ' with the same name replaces the earlier one.
                lFiles(IO.Path.GetFileName(lName.Replace("\"c, "/"c))) = IO.File.ReadAllText(lOut)
            End While
        End Using
        Return lFiles
    End Function

    <Fact>
    Public Sub SendErrorLogPacksTraceFilesIntoDumpFile()
        Dim lSetting As SZFSettings = Nothing
        Dim lRoot As String = PrepareTraces(lSetting)

        ' Feedback mail with no exception; afterwards LastEmailFN names the dump written for it.
        SZFMailer.MailFeedbackWAD("test feedback", Nothing, lSetting)

        Assert.True(IO.File.Exists(lSetting.LastEmailFN))
        Dim lFiles As Collections.Generic.Dictionary(Of String, String) = ReadDump(lSetting.LastEmailFN, NewTempDir())
        Assert.Equal("alpha trace", lFiles("first.trc"))
        Assert.Equal("beta trace", lFiles("second.trc"))
    End Sub

    <Fact>
    Public Sub ErrorMailRightAfterAnotherMailIsDropped()
        Dim lSetting As SZFSettings = Nothing
        PrepareTraces(lSetting)
        SZFMailer.MailFeedbackWAD("test feedback", Nothing, lSetting)
        ' With the first dump gone, a file at LastEmailFN after the error mail can only come from
        ' a second write.
        IO.File.Delete(lSetting.LastEmailFN)

        SZFMailer.MailTheMessWAD("test error", New Exception("boom"), lSetting)

        Assert.False(IO.File.Exists(lSetting.LastEmailFN))
    End Sub

    <Fact>
    Public Sub SizeLimitTypedInTheSendErrorLogDialogGoesToTheSettings()
        Dim lSetting As New SZFSettings
        Dim lStored As Integer = lSetting.EMailSizeLimit
        Try
            ' The dialog type is looked up by its full name in the settings' assembly and
            ' constructed with the settings as its only argument.
            Using lForm As Form = CType(Activator.CreateInstance(GetType(SZFSettings).Assembly.GetType("dramevel.bi.et.common.BExMailTrace.FrmSendErrorLog"), lSetting), Form)
                Find(lForm, "txtEmailSize").Text = (lStored + 1).ToString
            End Using
            ' Checked after the form is disposed, so the value must already be stored when the
            ' text changes.
            Assert.Equal(lStored + 1, lSetting.EMailSizeLimit)
        Finally
            ' the limit is stored for the user
            lSetting.EMailSizeLimit = lStored
        End Try
    End Sub

End Class
