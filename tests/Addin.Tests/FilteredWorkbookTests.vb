''' <summary>A filtered workbook saved to the server and opened again (a class of its own: the add-in takes the first open workbook
''' without custom document properties for the one renamed by Save As).</summary>
Public Class FilteredWorkbookTests

    <Fact>
    Public Sub FilteredWorkbookOpensAgainFiltered()
        Host.OpenQuery("ZSALES_Q001")
        CellTests.ChooseInContextMenu("A3", "&Keep Filter Value")
        Host.WaitForBackend()
        WorkbookTests.SaveNewAndClose("Filtered Sales Book")
        WorkbookTests.OpenFromFavourites("Filtered Sales Book")
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        ' The server learns the data provider's filter from the workbook's saved request state: France's revenue alone.
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(135.25) AndAlso Not QueryTests.SheetHolds(745.75)))
    End Sub

End Class
