''' <summary>
''' Closes the dialogs a test opens: every form still open shortly after the call starts.
''' </summary>
Friend Module Dialogs

    Friend Function CloseOpenFormsSoon(Optional ByVal iDelay As Integer = 500) As Collections.Generic.List(Of String)
        Dim lSeen As New Collections.Generic.List(Of String)
        Dim lTimer As New Timer
        lTimer.Interval = iDelay
        AddHandler lTimer.Tick, Sub()
                                    lTimer.Stop()
                                    For Each lForm As Form In New ArrayList(Application.OpenForms)
                                        lSeen.Add(lForm.GetType.Name)
                                        lForm.Close()
                                    Next
                                End Sub
        lTimer.Start()
        Return lSeen
    End Function

    Friend Function NewTempDir() As String
        Dim lDir As String = IO.Path.Combine(IO.Path.GetTempPath, "sharedlibs_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(lDir)
        Return lDir
    End Function

End Module
