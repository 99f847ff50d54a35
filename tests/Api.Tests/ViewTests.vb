''' <summary>
''' A query view saved from a data provider's navigation state and opened again in another page.
''' </summary>
<Collection("Server")>
Public Class ViewTests

    <Fact>
    Public Sub SaveViewAndOpenItAgain()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            ' Expanding 0CALYEAR onto the rows adds the Calendar Year column, so the saved view
            ' differs from the query's Country-only layout.
            lApp.DataProviders("DP_1").Request.Dimensions("0CALYEAR").Expand(BExDimension.BExAxis.Rows)
            ' False asks for no overwrite; the name is new here, so the save goes through.
            lApp.DataProviders("DP_1").SaveView("ZSALES_VIEW1", "Sales by country and year", False)

            Dim lViewApp As BExApplication = OpenView("ZSALES_VIEW1")
            Dim lGrid As String() = AnalysisServer.GridText(lViewApp)
            Assert.Equal("Country|Calendar Year|Revenue|Quantity", lGrid(0))
            Assert.Equal("Germany|2025|120.50|10", lGrid(1))
            ' The reopened provider is tied to the view rather than to the query.
            Assert.Equal(BExDataProvider.BExAssignmentType.QueryView, lViewApp.DataProviders("DP_1").AssignmentType)
        End Using
    End Sub

    <Fact>
    Public Sub SavingOverAnExistingViewNeedsOverwrite()
        Using New AnalysisServer
            Dim lApp As BExApplication = AnalysisServer.OpenQuery("ZSALES_Q001")
            lApp.DataProviders("DP_1").SaveView("ZSALES_VIEW2", "Countries", False)
            lApp.DataProviders("DP_1").Request.Dimensions("0CALYEAR").Expand(BExDimension.BExAxis.Rows)
            ' Without overwrite, a second save under an existing name leaves the first view in
            ' place, as the Country-only header checked next shows.
            lApp.DataProviders("DP_1").SaveView("ZSALES_VIEW2", "Countries and years", False)
            Assert.Equal("Country|Revenue|Quantity", AnalysisServer.GridText(OpenView("ZSALES_VIEW2"))(0))
            ' With overwrite set to True, the expanded layout replaces the stored view.
            lApp.DataProviders("DP_1").SaveView("ZSALES_VIEW2", "Countries and years", True)
            Assert.Equal("Country|Calendar Year|Revenue|Quantity", AnalysisServer.GridText(OpenView("ZSALES_VIEW2"))(0))
        End Using
    End Sub

    <Fact>
    Public Sub ValuesOfAViewProviderAreChecked()
        Using New AnalysisServer
            AnalysisServer.OpenQuery("ZSALES_Q001").DataProviders("DP_1").SaveView("ZSALES_VIEW3", "Countries", False)
            Dim lViewApp As BExApplication = OpenView("ZSALES_VIEW3")
            lViewApp.DataProviders("DP_1").CheckValues()
            ' After CheckValues the view still returns the full overall result.
            Assert.Equal("Overall Result|745.75|53", AnalysisServer.GridText(lViewApp).Last())
        End Using
    End Sub

    ''' <summary>A new page whose data provider DP_1 is assigned the view.</summary>
    Private Shared Function OpenView(ByVal iView As String) As BExApplication
        Dim lApp As New BExApplication
        Dim lParameter As New BExParameter
        ' The SET_DATA_PROVIDER command, with DP_1 at index 0 and the new page's name, creates
        ' DP_1 on the page so that AssignView has a provider to work on.
        lParameter.Add("DATA_PROVIDER", 0, "DP_1")
        lParameter.Add("CMD", 0, "SET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", lApp.Name)
        lApp.Process(lParameter)
        lApp.DataProviders("DP_1").AssignView(iView)
        ' Synchronize is switched on only after the view is assigned, and callers read the grid
        ' right after this returns.
        lApp.Synchronize = True
        Return lApp
    End Function

End Class
