''' <summary>An input-ready query (ZSALES_Q003): a new line typed below the grid and a changed data cell reach the server with the refresh.</summary>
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

    <Fact>
    Public Sub ChangedDataCellIsKeptAndChangesTheTotal()
        Host.OpenQuery("ZSALES_Q003")
        ' Germany's quantity 16 -> 20, typed into the cell as the host's window enters it; the quantity total is 53
        Host.OnHost(Function() Host.App.GetType().GetMethod("EnterValue", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Host.App, {Host.App.ActiveSheet.Range("C2"), "20"}))
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Assert.True(Host.OnHost(Function() Object.Equals(Host.App.ActiveSheet.Range("C2").Value, 20.0) AndAlso QueryTests.SheetHolds(57.0)))
    End Sub

    <Fact>
    Public Sub QuickEntryTypedWithATrailingSpaceMultipliesTheOldValue()
        Host.OpenQuery("ZSALES_Q003")
        ' Germany's quantity 16 doubled by "*2 " as typed, a space after it; the quantity total 53 becomes 69
        Host.OnHost(Function() Host.App.GetType().GetMethod("EnterValue", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Host.App, {Host.App.ActiveSheet.Range("C2"), "*2 "}))
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Assert.True(Host.OnHost(Function() Object.Equals(Host.App.ActiveSheet.Range("C2").Value, 32.0) AndAlso QueryTests.SheetHolds(69.0)))
    End Sub

End Class
