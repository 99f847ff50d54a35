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
        Assert.Equal("ZSALES_Q001.xls", Host.OnHost(Function() CStr(Host.App.ActiveWorkbook.Name)))
    End Sub

End Class
