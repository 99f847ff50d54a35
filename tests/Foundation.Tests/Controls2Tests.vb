' Checks the diff control's HTML output and the keyed combo box. DiffPage matches two texts line
' by line, expects MatchLineStrings to return 1 for every pair used here, and writes the result as
' HTML, either only the differing lines or the full listing. Spaces come out as &nbsp;, and lines
' carry the match, mismatch1 or mismatch2 class. A final test rotates a diff tree node and prints
' it.
Imports System.IO
Imports dramevel.bi.et.BExDiff

Public Class Controls2Tests

    Private Shared Function DiffPage(ByVal iMismatchOnly As Boolean) As String
        ' The two texts differ only in the middle FILTER line.
        Return DiffPage("SELECT 0MATERIAL" & vbCrLf & "FILTER 0PLANT = 1000" & vbCrLf & "ROWS 0CALMONTH", _
                        "SELECT 0MATERIAL" & vbCrLf & "FILTER 0PLANT = 2000" & vbCrLf & "ROWS 0CALMONTH", iMismatchOnly)
    End Function

    Private Shared Function DiffPage(ByVal iText1 As String, ByVal iText2 As String, ByVal iMismatchOnly As Boolean) As String
        Dim lDiff As New BExDiffCollapsed
        Assert.Equal(1, lDiff.MatchLineStrings(iText1, iText2))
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
        ' Splitting on the line and subtracting one counts its occurrences.
        Assert.Equal(1, lPage.Split(New String() {"ROWS&nbsp;0CALMONTH"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("class=""match"" >SELECT&nbsp;0MATERIAL", lPage)
    End Sub

    <Fact>
    Public Sub DiffShowsOnlyTheChangedLineAtEitherEnd()
        ' Here the change is on the first line.
        Dim lPage As String = DiffPage("X 0PLANT" & vbCrLf & "ROWS 0CALMONTH", "Y 0PLANT" & vbCrLf & "ROWS 0CALMONTH", True)
        Assert.Contains("class=""mismatch1"" >X&nbsp;0PLANT", lPage)
        Assert.Contains("class=""mismatch2"" >Y&nbsp;0PLANT", lPage)
        Assert.DoesNotContain("0CALMONTH", lPage)

        ' A line present only in the second text appears alone, as mismatch2.
        lPage = DiffPage("SELECT 0MATERIAL" & vbCrLf & "ROWS 0CALMONTH", "SELECT 0MATERIAL" & vbCrLf & "ROWS 0CALMONTH" & vbCrLf & "COLS 0PLANT", True)
        Assert.Contains("class=""mismatch2"" >COLS&nbsp;0PLANT", lPage)
        Assert.DoesNotContain("0CALMONTH", lPage)
    End Sub

    <Fact>
    Public Sub ComboKeysStayInStepWithTheListedItems()
        Dim lBox As New BExControls2.BExComboBox
        lBox.Add("0PLANT", "Plant")
        lBox.Add("0CALMONTH", "Month")
        ' InsertAt shifts the later keys along with the items.
        lBox.InsertAt(1, "0MATERIAL", "Material")
        Assert.Equal("0MATERIAL", lBox.xComboItems(1).Key)
        Assert.Equal(2, lBox.xComboItems.IndexOfKey("0CALMONTH"))
        ' Removing an unknown key returns False and leaves the three items.
        Assert.False(lBox.xComboItems.Remove("0CUSTOMER"))
        Assert.Equal(3, lBox.Items.Count)
        Assert.Equal("0PLANT", lBox.xComboItems(0).Key)
    End Sub

    <Fact>
    Public Sub RotatedTreeShowsTheTailFromTheSwappedTexts()
        Dim lNode As New Node(New Match(New Section(0, 1), New Section(0, 1)))
        lNode.tail = New Match(New Section(2, 3), New Section(2, 6))
        ' Rotate swaps which text each section of the tail applies to: afterwards text A gets
        ' section 2..6, CDEFG with length 5, and text B gets 2..3, CD with length 2, so the bounds
        ' are inclusive.
        lNode.Rotate()
        Dim lOut As New StringWriter
        lNode.DiffOut("ABCDEFG", "ABCD", lOut)
        Assert.Contains("A:CDEFG [2,6,5]", lOut.ToString)
        Assert.Contains("B:CD [2,3,2]", lOut.ToString)
    End Sub

End Class
