''' <summary>
''' Writes error messages to the diagnostics trace as "BexSelector.Class.Method -&gt; Exception
''' message"; LogWarning and LogInfo write nothing.
''' </summary>
Public Class SELErrorHandler
    Public Shared Sub LogError(ByVal iClassName As String, ByVal iMethodName As String, ByVal iMessage As String)
        ' The text reaches whatever trace listeners are configured.
        System.Diagnostics.Trace.WriteLine("BexSelector." & iClassName & "." & iMethodName & " -> Exception " & iMessage)
    End Sub

    Public Shared Sub LogWarning(ByVal iClassName As String, ByVal iMethodName As String, ByVal iMessage As String)
    End Sub

    Public Shared Sub LogInfo(ByVal iClassName As String, ByVal iMethodName As String, ByVal iMessage As String)
    End Sub

End Class
