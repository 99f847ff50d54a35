''' <summary>Opening a query into a new workbook: the analysis grid is written into the sheet from the server stand-in's result.</summary>
Public Class QueryTests

    ''' <summary>True when a cell of the active sheet's first rows and columns holds the value.</summary>
    Friend Shared Function SheetHolds(ByVal iValue As Object) As Boolean
        Dim lSheet As Object = Host.App.ActiveSheet
        For r As Integer = 1 To 30
            For c As Integer = 1 To 10
                If Object.Equals(lSheet.Cells(r, c).Value, iValue) Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub RunQueryOpensANewWorkbookWithTheGrid()
        Host.LogOnWhenAsked()
        Host.OnHost(Function()
                        Host.Connect.RunQuery("ZSALES_Q001")
                        Return True
                    End Function)
        Assert.True(Host.WaitUntil(Function() SheetHolds(745.75)))
        Assert.True(Host.OnHost(Function() SheetHolds("Germany")))
    End Sub

    <Fact>
    Public Sub RefreshMacroPausesAndThenRendersTheGridAgain()
        Host.OpenQuery("ZSALES_Q001")
        Assert.True(Host.OnHost(Function() SheetHolds(745.75)))
        Host.OnHost(Function()
                        Host.App.ActiveSheet.Cells(6, 2).Value = 1
                        Return True
                    End Function)
        Assert.False(Host.OnHost(Function() SheetHolds(745.75)))
        ' The refresh button switches automatic refresh off, and on again, which renders.
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Assert.False(Host.OnHost(Function() SheetHolds(745.75)))
        Host.RunMacro("MenuRefresh")
        Host.WaitForBackend()
        Assert.True(Host.OnHost(Function() SheetHolds(745.75)))
    End Sub

End Class
