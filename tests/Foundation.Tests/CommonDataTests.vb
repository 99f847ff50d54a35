' Tests shared data helpers: merging a layout data set so that system layouts follow the new set
' while user layouts stay, mapping object type codes both ways, turning a server timestamp string
' into a Date, and converting colours to and from HTML text. Each test calls static members
' directly, with no shared state.
Imports dramevel.bi.et.common.BExData
Imports dramevel.bi.et.common.BExObjects

Public Class CommonDataTests

    Private Shared Function Layouts(ByVal ParamArray iRows() As Object) As DataSet
        Dim lSet As New DataSet("L")
        Dim lTable As DataTable = lSet.Tables.Add("LAYOUT")
        lTable.Columns.Add("NAME")
        lTable.Columns.Add("ORIGIN")
        ' The NAME key lets the merge match rows and lets the test use Rows.Find.
        lTable.PrimaryKey = New DataColumn() {lTable.Columns(0)}
        ' Arguments come in name/origin pairs; Nothing becomes DBNull in the row.
        For i As Integer = 0 To iRows.Length - 1 Step 2
            lTable.Rows.Add(iRows(i), iRows(i + 1))
        Next
        ' Rows start as Unchanged.
        lSet.AcceptChanges()
        Return lSet
    End Function

    <Fact>
    Public Sub SystemLayoutsAreReplacedAndUserLayoutsKept()
        ' Base rows A (user), B and E (system) and C (no origin) meet new rows B and D: A and C
        ' stay, E is dropped because it is missing from the new set, and D arrives marked SYSTEM,
        ' leaving four rows.
        Dim lMerged As DataSet = BExCommonData.MergeDataSet(Layouts("A", "USER", "B", "SYSTEM", "C", DBNull.Value, "E", "SYSTEM"), _
                                                            Layouts("B", "X", "D", Nothing), EnumDataSetMergingOptions.OrderBaseFirst)
        Dim lTable As DataTable = lMerged.Tables("LAYOUT")
        Assert.Equal(4, lTable.Rows.Count)
        Assert.Equal("USER", lTable.Rows.Find("A")("ORIGIN"))
        Assert.Equal(DBNull.Value, lTable.Rows.Find("C")("ORIGIN"))
        Assert.Equal("SYSTEM", lTable.Rows.Find("D")("ORIGIN"))
        Assert.Null(lTable.Rows.Find("E"))
    End Sub

    <Fact>
    Public Sub ObjectCodesAndAliasesMapToTypes()
        Assert.Equal(BExObjectType.QueryView, BExObjectConversions.ObjTypeString2ObjectType("DP"))
        Assert.Equal("VWQV", BExObjectConversions.ObjType2ObjTypeString(BExObjectType.QueryView))
        Assert.Equal(BExObjectType.Undefined, BExObjectConversions.ObjTypeString2ObjectType(""))
        Assert.Throws(Of Exception)(Function() BExObjectConversions.ObjType2ObjTypeString(BExObjectType.Undefined))
    End Sub

    <Fact>
    Public Sub ServerTimestampBecomesALocalDate()
        ' Seconds are dropped: 13:04:59 becomes 13:04:00.
        Assert.Equal(New Date(2006, 1, 2, 13, 4, 0), BExTypeConversions.DateTimeFromABAPUTC("20060102130459"))
        ' A string too short for a full timestamp gives the default Date.
        Assert.Equal(New Date, BExTypeConversions.DateTimeFromABAPUTC("2006"))
    End Sub

    <Fact>
    Public Sub ColoursTravelAsHtml()
        Assert.Equal("Red", BExTypeConversions.ColorConversion.ColorToHTMLColor(Color.Red))
        Assert.Equal("#FF0000", BExTypeConversions.ColorConversion.ColorToHTMLColor(Color.Red, True))
        ' A VB-style hex literal is read as RGB with full alpha.
        Assert.Equal(Color.FromArgb(255, 0, &H55, 0), BExTypeConversions.ColorConversion.ParseColor("&H005500"))
        ' Non-hex digits give Color.Empty rather than an exception.
        Assert.Equal(Color.Empty, BExTypeConversions.ColorConversion.ParseColor("#GG0000"))
    End Sub

End Class
