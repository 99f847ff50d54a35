''' <summary>An input-ready query (ZSALES_Q003): a new line typed below the grid reaches the server with the refresh.</summary>
Public Class InputTests

    <Fact>
    Public Sub NewLineBelowTheGridIsAddedToItsRowAndTheTotals()
        Host.OpenQuery("ZSALES_Q003")
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(60.0)))
        ' the grid: a header, Germany, France, Italy, United States and the overall result; row 7 takes a new line
        Host.OnHost(Function()
                        Host.App.ActiveSheet.Cells(7, 1).Value = "IT"
                        Host.App.ActiveSheet.Cells(7, 2).Value = 50
                        Return True
                    End Function)
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(110.0) AndAlso QueryTests.SheetHolds(795.75)))
    End Sub

End Class
