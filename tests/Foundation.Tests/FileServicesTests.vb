''' <summary>
''' Checks that a scratch name resolves under the temp folder, that text written through it reads
''' back, that resolving round-trips, and that each call gives a new name.
''' </summary>
Public Class FileServicesTests

    <Fact>
    Public Sub ScratchFileIsWrittenAndReadInTheSessionFolder()
        Dim lFn As String = BExFileServices.GetScratchFilename(".html")
        BExFileServices.StringToFile(lFn, "<p>diff</p>")
        Assert.Equal("<p>diff</p>", BExFileServices.FileToString(lFn))
        Dim lFull As String = BExFileServices.ResolveFilename(lFn)
        Assert.StartsWith(IO.Path.GetTempPath(), lFull)
        Assert.True(IO.File.Exists(lFull))
        Assert.Equal(lFn, BExFileServices.UnResolveFilename(lFull))
        Assert.NotEqual(lFn, BExFileServices.GetScratchFilename(".html"))
    End Sub

End Class
