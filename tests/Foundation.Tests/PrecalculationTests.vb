Imports System.IO
Imports dramevel.bi.et.precalculation

Public Class PrecalculationTests

    <Fact>
    Public Sub TraceWriterLineReachesTheTraceFile()
        Environment.SetEnvironmentVariable("TEMP", Path.GetTempPath())
        BExTrace.Init()
        Dim lWriter As New BExTraceWriter()
        lWriter.WriteLine("refresh of workbook 42 done")
        Assert.Contains("refresh of workbook 42 done", BExTrace.TraceString)
    End Sub

End Class
