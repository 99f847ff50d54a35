<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers of the dialog tests: close the forms a call opens after looking at them, and give
''' each test its own folder.
''' </summary>
Friend Module Dialogs

    ''' <summary>
    ''' Shortly after the next modal dialog starts, hands every open form to iInspect and closes it.
    ''' </summary>
    Friend Function CloseOpenFormsSoon(Optional ByVal iInspect As Action(Of Form) = Nothing, Optional ByVal iDelay As Integer = 300) As Collections.Generic.List(Of String)
        Dim lSeen As New Collections.Generic.List(Of String)
        Dim lTimer As New Timer
        lTimer.Interval = iDelay
        AddHandler lTimer.Tick, Sub()
                                    lTimer.Stop()
                                    lTimer.Dispose()
                                    For Each lForm As Form In New ArrayList(Application.OpenForms)
                                        lSeen.Add(lForm.GetType.Name)
                                        If Not iInspect Is Nothing Then iInspect(lForm)
                                        lForm.Close()
                                    Next
                                End Sub
        lTimer.Start()
        Return lSeen
    End Function

    Friend Function Find(ByVal iParent As Control, ByVal iName As String) As Control
        Dim lFound() As Control = iParent.Controls.Find(iName, True)
        If lFound.Length = 0 Then Return Nothing
        Return lFound(0)
    End Function

    Friend Function NewTempDir() As String
        Dim lDir As String = IO.Path.Combine(IO.Path.GetTempPath, "sharedlibs_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(lDir)
        Return lDir
    End Function

    Friend Function TestDestination() As SAP.Connector.Destination
        Dim lDest As New SAP.Connector.Destination
        lDest.AppServerHost = "localhost"
        lDest.SystemNumber = 0
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = "test1234"
        lDest.Language = "EN"
        Return lDest
    End Function

End Module
