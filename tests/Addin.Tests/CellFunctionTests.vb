''' <summary>The cell function BexGetData (data provider, member keys), worked out by the host through the macro workbook.</summary>
Public Class CellFunctionTests

    <Fact>
    Public Sub BexGetDataReadsTheGridValueOfAMember()
        Host.LogOnWhenAsked()
        Host.OnHost(Function()
                        Host.Connect.RunQuery("ZSALES_Q001")
                        Return True
                    End Function)
        Host.WaitForBackend()
        Dim lValue As Object = Host.OnHost(Function()
                                               Dim lCell As Object = Host.App.ActiveSheet.Range("H1")
                                               lCell.Formula = "=BexGetData(""DATA_PROVIDER_1"",""DE"",""4KF0000000000000000000001"")"
                                               Return lCell.Value
                                           End Function)
        Assert.Equal("200.50", CStr(lValue))
    End Sub

End Class
