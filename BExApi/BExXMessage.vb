' Central handler for unexpected exceptions. Thread aborts and lost-connection exceptions are
' thrown again to the caller. Any other exception is written with a timestamp, message and stack
' trace to the Trace listeners, shown in a modal critical message box, and then ends the process.
Imports System.Threading


Friend NotInheritable Class BExXMessage
    Friend Shared Sub RaiseXMessage(ByVal iException As Exception)
        If TypeOf iException Is ThreadAbortException Then
            Throw iException
        Else
            If TypeOf iException Is BExApplication.BExConnectionLostException Then
                'Let the BExConnectionLostException go the top and be processed in the application APIMessageBoxShow
                Throw iException
            Else
                Trace.WriteLine("-------------------" + DateTime.Now.ToString() + "-------------------")
                Trace.WriteLine(iException.Message)
                Trace.WriteLine(iException.StackTrace)
                Trace.WriteLine("--------------------------------------------------------------------------")
                Trace.Flush()
                MsgBox(BExAPITexts.ACriticalProgramErrorOccured + Chr(13) + _
                BExAPITexts.TheProgramHasToClose + Chr(13) + _
                BExAPITexts.PleaseReferToTheTraceForFurtherInformation, _
                MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, _
                BExAPITexts.BusinessExplorer)

                ' Kill ends the process at once, so this branch never returns. The Trace.Flush
                ' above is what keeps the log output.
                System.Diagnostics.Process.GetCurrentProcess().Kill()
            End If
        End If

    End Sub
End Class
