''' <summary>
''' A query assigned to a data provider and navigated through the API, as the add-in calls it; the grid is the
''' server's aggregation of its facts.
''' </summary>
<Collection("Server")>
Public Class NavigationTests

    <Fact>
    Public Sub AssignQueryAndReadResultGrid()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            ' The rows add up to the overall result: 200.50+135.25+60.00+350.00 = 745.75 and
            ' 16+11+5+21 = 53.
            Assert.Equal(New String() {
                "Country|Revenue|Quantity",
                "Germany|200.50|16",
                "France|135.25|11",
                "Italy|60.00|5",
                "United States|350.00|21",
                "Overall Result|745.75|53"}, AnalysisServer.GridText(lApp))
            ' Point is (column, row): one header row above and one column of country texts to the
            ' left of the first value.
            Assert.Equal(New Drawing.Point(1, 1), lApp.DataProviders("DP_1").Result.Grid.FirstDataCell)
        End Using
    End Sub

    <Fact>
    Public Sub DrillAcrossFilterAndSwapAxes()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            Dim lRequest As BExRequest = lApp.DataProviders("DP_1").Request
            ' Drilling the year into the columns splits each key figure into one column per year,
            ' giving the two header rows expected below.
            lRequest.Dimensions("0CALYEAR").Expand(BExDimension.BExAxis.Columns)
            lApp.FrontendUpdate()
            lRequest = lApp.DataProviders("DP_1").Request
            ' Filtering to DE leaves Germany alone, and its years add back to its earlier row:
            ' 120.50+80.00 = 200.50 and 10+6 = 16.
            lRequest.Dimensions("0COUNTRY").Filters.SetFilterValue("DE")
            lApp.FrontendUpdate()
            Assert.Equal(New String() {
                "|Revenue|Revenue|Quantity|Quantity",
                "Country|2025|2026|2025|2026",
                "Germany|120.50|80.00|10|6",
                "Overall Result|120.50|80.00|10|6"}, AnalysisServer.GridText(lApp))
            ' Swapping moves country to the columns and key figures and year to the rows; the last
            ' assertion checks the axis of 0COUNTRY.
            lApp.DataProviders("DP_1").Request.Dimensions.SwitchAxes()
            lApp.FrontendUpdate()
            Assert.Equal(New String() {
                "Key Figures|Calendar Year|Germany|Overall Result",
                "Revenue|2025|120.50|120.50",
                "Revenue|2026|80.00|80.00",
                "Quantity|2025|10|10",
                "Quantity|2026|6|6"}, AnalysisServer.GridText(lApp))
            Assert.Equal(BExDimension.BExAxis.Columns, lApp.DataProviders("DP_1").Request.Dimensions("0COUNTRY").Axis)
        End Using
    End Sub

    <Fact>
    Public Sub SortByKeyFigureAndBack()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            ' The expected order, United States, Germany, France, Italy, is descending for both
            ' revenue and quantity in the first grid; the result row stays last.
            lApp.DataProviders("DP_1").Request.Cells.QueryCell("4KF0000000000000000000001").Sort(BExDimension.BExSortDirection.Descending)
            lApp.FrontendUpdate()
            Assert.Equal("United States|Germany|France|Italy|Overall Result", RowHeaders(lApp))
            ' Back undoes the sort, so the countries return to their order from the first grid.
            lApp.DataProviders("DP_1").Request.Back()
            lApp.FrontendUpdate()
            Assert.Equal("Germany|France|Italy|United States|Overall Result", RowHeaders(lApp))
        End Using
    End Sub

    <Fact>
    Public Sub HierarchyNodesExpandToTheirCountries()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            ' With the hierarchy on, Europe holds Germany, France and Italy (395.75 =
            ' 200.50+135.25+60.00, 32 = 16+11+5) and America the United States; no overall result
            ' row is expected.
            lApp.DataProviders("DP_1").Request.Dimensions("0COUNTRY").SetHierarchyState(True)
            lApp.FrontendUpdate()
            Assert.Equal(New String() {"Country|Revenue|Quantity", "Europe|395.75|32", "America|350.00|21"}, AnalysisServer.GridText(lApp))
            lApp.DataProviders("DP_1").Request.Dimensions("0COUNTRY").SetDrillState("EUROPE", "")
            lApp.FrontendUpdate()
            Assert.Equal("Europe|Germany|France|Italy|America", RowHeaders(lApp))
            ' Row 0 is the header and row 1 Europe, so row 2 is Germany, the first country under
            ' the expanded node, at level 2.
            Assert.Equal("2", lApp.DataProviders("DP_1").Result.Grid.TLevel(0, 2))
        End Using
    End Sub

    <Fact>
    Public Sub KeyPresentationAndResultSuppression()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            Dim lCountry As BExDimension = lApp.DataProviders("DP_1").Request.Dimensions("0COUNTRY")
            lCountry.SetPresentation(BExDimension.BExDimensionPresentation.Key)
            ' Results suppressed always drop the Overall Result row, so only the four keys remain.
            lApp.DataProviders("DP_1").Request.Dimensions("0COUNTRY").SetResultSuppression(BExDimension.BExSuppressResult.Always)
            lApp.FrontendUpdate()
            Assert.Equal("DE|FR|IT|US", RowHeaders(lApp))
            Assert.Equal(BExDimension.BExDimensionPresentation.Key, lApp.DataProviders("DP_1").Request.Dimensions("0COUNTRY").Presentation)
        End Using
    End Sub

    ''' <summary>
    ''' First cell of each row after the header row, joined with |; a result row is included when
    ''' the grid has one.
    ''' </summary>
    Private Shared Function RowHeaders(ByVal iApp As BExApplication) As String
        Dim lRows As New List(Of String)
        For Each lRow As String In AnalysisServer.GridText(iApp).Skip(1)
            lRows.Add(lRow.Split("|"c)(0))
        Next
        Return String.Join("|", lRows)
    End Function

    <Fact>
    Public Sub ExceptionOfAStoredQueryListsItsRestrictions()
        Using New AnalysisServer
            ' One component !1 on ZSALES_C1 with ID ZSALES_QEXC, linked to element !2 of type
            ' SEL/EXC with text High and one active select row on 1EXCEPTION; the range and UID
            ' tables are empty.
            Dim lTables As New Hashtable From {
                {IRZX0.QueryTableName.RszEltDir, New RZX0.RSZ_X_ELTDIRTable From {New RZX0.RSZ_X_ELTDIR With {.ELTUID = "!1", .DEFTP = "REP"}, New RZX0.RSZ_X_ELTDIR With {.ELTUID = "!2", .DEFTP = "SEL", .SUBDEFTP = "EXC", .TXTLG = "High"}}},
                {IRZX0.QueryTableName.RszEltXRef, New RZX0.RSZ_X_ELTXREFTable From {New RZX0.RSZ_X_ELTXREF With {.SELTUID = "!1", .TELTUID = "!2", .LAYTP = "NIL"}}},
                {IRZX0.QueryTableName.RszSelect, New RZX0.RSZ_X_SELECTTable From {New RZX0.RSZ_X_SELECT With {.ELTUID = "!2", .IOBJNM = "1EXCEPTION", .CONTYPE = "2", .ACTIVE = "X"}}},
                {IRZX0.QueryTableName.RszRange, New RZX0.RSZ_X_RANGETable}, {IRZX0.QueryTableName.RszUidServer, New RZX0.RSZ_X_UID_SERVERTable},
                {IRZX0.QueryTableName.RszCompDir, New RZX0.RSZ_X_COMPDIRTable From {New RZX0.RSZ_X_COMPDIR With {.COMPUID = "!1", .COMPID = "ZSALES_QEXC"}}},
                {IRZX0.QueryTableName.RszCompIc, New RZX0.RSZ_X_COMPICTable From {New RZX0.RSZ_X_COMPIC With {.COMPUID = "!1", .INFOCUBE = "ZSALES_C1"}}}}
            ' Stores the component so the following OpenQuery of ZSALES_QEXC reads it back.
            CommunicationFactory.RZX0.rszxComponentSetNew("!1", Nothing, Nothing, Nothing, "0000000000", lTables, Nothing, 0)
            Dim lException As BExException = AnalysisServer.OpenQuery("ZSALES_QEXC").DataProviders("DP_1").Request.Exceptions.Cast(Of BExException)().Single()
            Assert.Equal("High", lException.Text)
            ' With no range rows given, the exception is expected to carry no restrictions.
            Assert.Equal(0, lException.Restrictions.Count)
        End Using
    End Sub

End Class
