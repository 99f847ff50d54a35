' Tests the trace file and the hand-off of a precalculated workbook; the shared constructor points
' TEMP at a fresh folder before the trace starts.
Imports System.IO
Imports System.Text.RegularExpressions
Imports dramevel.bi.et.precalculation

Public Class PrecalculationTests

    Shared Sub New()
        ' The trace and workbook folders lie below TEMP, read once by the precalculation.
        Dim lTemp As String = Path.Combine(Path.GetTempPath(), "prec-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(lTemp)
        ' This changes TEMP for the whole process and must come before BExTrace.Init.
        Environment.SetEnvironmentVariable("TEMP", lTemp)
        BExTrace.Init()
    End Sub

    <Fact>
    Public Sub TraceWriterLineReachesTheTraceFile()
        Dim lWriter As New BExTraceWriter()
        lWriter.WriteLine("refresh of workbook 42 done")
        ' A Nothing line must not throw.
        lWriter.WriteLine(Nothing)
        Assert.Contains("refresh of workbook 42 done", BExTrace.TraceString)
    End Sub

    <Fact>
    Public Sub ClearedTraceStartsAnew()
        BExTrace.WriteLine("before clearing")
        BExTrace.ClearTraceString()
        Dim lTrace As String = BExTrace.TraceString
        Assert.DoesNotContain("before clearing", lTrace)
        ' Clearing writes a TraceFileDeleted marker into the fresh trace.
        Assert.Contains("TraceFileDeleted", lTrace)
    End Sub

    <Fact>
    Public Sub CalculatedWorkbookIsHandedOnAndDeleted()
        Dim lPrec As New BexExcelPrecDll
        Dim lFile As String = lPrec.FileName()
        ' The name ends in SAPBEXPREC, 25 upper-case letters or digits, _0 and .xls.
        Assert.Matches("SAPBEXPREC[0-9A-Z]{25}_0\.xls$", lFile)
        File.WriteAllBytes(lFile, New Byte() {1, 2, 3})
        Assert.Equal(New Byte() {1, 2, 3}, lPrec.GetBytes)
        ' GetBytes returns the contents and deletes the file, and the next name differs.
        Assert.False(File.Exists(lFile))
        Assert.NotEqual(lFile, lPrec.FileName())
    End Sub

End Class
