Partial Public Class SZFMailer

    Partial Private Class SZFCollector

        ''' <summary>
        ''' Runs on the collector thread: gathers the mail text, packs the trace files into the dump
        ''' file, offers the mail when the mode asks for it, removes the temporary copies and closes
        ''' the form.
        ''' </summary>
        Public Sub ExecuteCollection()
            Try
                ' BeginInvoke needs the form's window, which ShowDialog creates after this thread starts.
                While Not mFrm.IsHandleCreated
                    Threading.Thread.Sleep(20)
                End While
                mFrm.BeginInvoke(New FHPerformStep(AddressOf mFrm.PerformStep), New Object() {FrmSendErrorLog.EnumStep.CollectInfo, 0})
                Dim lText As String = MailString(mMsg, mEx)
                Dim lDumpFN As String = ""
                If mWithDump Then
                    ' ZipFilesWAD moves the form's progress directly, so it runs on the form's thread.
                    ZipFiles(CType(mFrm.Invoke(New Func(Of FrmSendErrorLog, ArrayList)(AddressOf ZipFilesWAD), mFrm), ArrayList), mFrm)
                    lDumpFN = mSetting.LastEmailFN
                End If
                If mSetting.Mail AndAlso InitializeOutlook() Then
                    mFrm.BeginInvoke(New FHPerformStep(AddressOf mFrm.PerformStep), New Object() {FrmSendErrorLog.EnumStep.Mail, 0})
                    CreateMail(New String() {SZFSettings.cEMAILTARGET}, mSubject, lText, lDumpFN, mFrm)
                    If mSetting.DelFile AndAlso lDumpFN <> "" Then IO.File.Delete(lDumpFN)
                End If
                For Each lFN As String In mSetting.FileCleanupList
                    IO.File.Delete(lFN)
                Next
                mSetting.FileCleanupList.Clear()
            Catch ex As Threading.ThreadAbortException
                Exit Sub
            Catch ex As Exception
                BExTrace.WriteException("$ error log collection", ex)
            End Try
            mFrm.BeginInvoke(New FHFinishDialog(AddressOf mFrm.FinishDialog))
        End Sub

    End Class

End Class
