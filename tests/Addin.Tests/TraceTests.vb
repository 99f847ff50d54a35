''' <summary>Trace on from the add-in's menu.</summary>
Public Class TraceTests

    <Fact>
    Public Sub TraceMacroSwitchesTheTraceFileOn()
        Dim lFile As String = IO.Path.Combine(Environment.GetEnvironmentVariable("TEMP"), "BexAnalyzerTrace.txt")
        Host.OnHost(Function() Host.App IsNot Nothing)
        If IO.File.Exists(lFile) Then IO.File.Delete(lFile)
        Host.RunMacro("MenuTrace")
        ' When the trace was on already (the user setting), the first call switched it off.
        If Not IO.File.Exists(lFile) Then Host.RunMacro("MenuTrace")
        Assert.True(IO.File.Exists(lFile))
    End Sub

End Class
