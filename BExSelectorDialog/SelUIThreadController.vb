''' <summary>
''' Summary of SelUIThreadController.
''' </summary>
Friend Class SelUIThreadController

    ' Members
    ' By default the function is synchronized, and is executed in another thread.
    ' When calling Sub Main we have to do it synchronized, so we don't disturb the
    ' initialisation process.
    Private Shared pDummy As New Dummy
    ''' <summary>
    ''' Holds only the most recently started thread, so DisposeAll can reach no earlier one.
    ''' </summary>
    Private Shared pThread As System.Threading.Thread

    ' Functions
    Friend Shared Sub ExecuteInSeparateThread(ByVal iExecuteClass As ISelThreadExecutable, Optional ByVal iUseThread As Boolean = True)
        If iUseThread Then
            ExecuteWithThread(iExecuteClass)
        Else
            ExecuteWithOutThread(iExecuteClass)
        End If
    End Sub

    Private Shared Sub ExecuteWithThread(ByVal iExecuteClass As ISelThreadExecutable)
        Try
            ' The lock covers creating and starting the thread, not the work it runs.
            System.Threading.Monitor.Enter(pDummy)
            pThread = Nothing
            pThread = New System.Threading.Thread(AddressOf iExecuteClass.Execute)
            pThread.Name = "SelectorThread"
            pThread.Start()
        Finally
            System.Threading.Monitor.Exit(pDummy)
        End Try
    End Sub

    Private Shared Sub ExecuteWithOutThread(ByVal iExecuteClass As ISelThreadExecutable)
        ' Runs on the caller's thread and returns only when Execute has finished.
        iExecuteClass.Execute()
    End Sub

    Friend Shared Sub DisposeAll()
        ' Does nothing until a thread has been started.
        If pThread Is Nothing Then Exit Sub

        pThread.Abort()
    End Sub

    Public Class Dummy
        Dim pDummy As String = "Dummy"
    End Class
End Class
