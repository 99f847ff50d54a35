' Reports a fatal exception to the trace and to the user, then terminates the whole process.
Imports System.Diagnostics

NotInheritable Class BExXMessage


#Region "Constructors"

    Public Sub New()
    End Sub

#End Region


    Friend Shared Sub RaiseXMessage(ByVal iException As Exception)
        ' ThreadAbortException is rethrown so a thread abort is not turned into a process kill.
        If TypeOf iException Is Threading.ThreadAbortException Then
            Throw iException
        End If

        Trace.WriteLine("-------------------" + DateTime.Now.ToString + "-------------------")
        Trace.WriteLine(iException.ToString)
        Trace.WriteLine(iException.Message)
        Trace.WriteLine(iException.StackTrace)
        Trace.WriteLine("--------------------------------------------------------------------------")
        Trace.Flush()
        BExStatusBar.Dispose()

        MsgBox( _
            BExAddInTexts.ACriticalProgramErrorOccurred + Chr(13) + _
            BExAddInTexts.TheProgramHasToClose + Chr(13) + _
            BExAddInTexts.PleaseReferToTheTraceForFurtherInformation, _
            MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, BExAddInTexts.BusinessExplorer)
        ' Kill ends the process here, so nothing after the call in the caller ever runs.
        Process.GetCurrentProcess.Kill()

    End Sub
End Class
