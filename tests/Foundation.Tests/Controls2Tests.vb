Imports System.IO
Imports dramevel.bi.et.BExDiff

Public Class Controls2Tests

    Private Shared Function DiffPage(ByVal iMismatchOnly As Boolean) As String
        Dim lDiff As New BExDiffCollapsed
        lDiff.MatchLineStrings("SELECT 0MATERIAL" & vbCrLf & "FILTER 0PLANT = 1000" & vbCrLf & "ROWS 0CALMONTH", _
                               "SELECT 0MATERIAL" & vbCrLf & "FILTER 0PLANT = 2000" & vbCrLf & "ROWS 0CALMONTH")
        Dim lOut As New StringWriter
        lDiff.Mismatches2HTMLBelow(lOut, iMismatchOnly)
        Return lOut.ToString
    End Function

    <Fact>
    Public Sub DiffOfTwoTextsShowsTheChangedLineOfBoth()
        Dim lPage As String = DiffPage(True)
        Assert.Contains("class=""mismatch1"" >FILTER&nbsp;0PLANT&nbsp;=&nbsp;1000", lPage)
        Assert.Contains("class=""mismatch2"" >FILTER&nbsp;0PLANT&nbsp;=&nbsp;2000", lPage)
        Assert.DoesNotContain("0CALMONTH", lPage)
    End Sub

    <Fact>
    Public Sub FullDiffShowsEqualLinesOnce()
        Dim lPage As String = DiffPage(False)
        Assert.Equal(1, lPage.Split(New String() {"ROWS&nbsp;0CALMONTH"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("class=""match"" >SELECT&nbsp;0MATERIAL", lPage)
    End Sub

End Class
