''' <summary>The cell functions BexGetData, BexSetData (data provider, member keys), BexGetCellData and the old SAPBEX* calls, worked out by the host through the macro workbook.</summary>
Public Class CellFunctionTests

    <Fact>
    Public Sub BexGetDataReadsTheGridValueOfAMember()
        Host.OpenQuery("ZSALES_Q001")
        Dim lValue As Object = Host.OnHost(Function()
                                               Dim lCell As Object = Host.App.ActiveSheet.Range("H1")
                                               ' The doubled quotes become single quotes in the
                                               ' formula text, so the cell receives
                                               ' =BexGetData("DATA_PROVIDER_1","DE",...) with three
                                               ' string arguments.
                                               lCell.Formula = "=BexGetData(""DATA_PROVIDER_1"",""DE"",""4KF0000000000000000000001"")"
                                               Return lCell.Value
                                           End Function)
        ' Equal(Of Object) compares the boxed results, so this passes only if the cell holds the
        ' Double 200.5, not the text "200.5".
        Assert.Equal(Of Object)(200.5, lValue)
    End Sub

    ''' <summary>
    ''' Each call overwrites cell H1 of the active sheet and returns its Value, so only the last
    ''' formula stays on the sheet.
    ''' </summary>
    Private Shared Function Evaluate(ByVal iFormula As String) As Object
        Return Host.OnHost(Function()
                               Dim lCell As Object = Host.App.ActiveSheet.Range("H1")
                               lCell.Formula = iFormula
                               Return lCell.Value
                           End Function)
    End Function

    <Fact>
    Public Sub BexSetDataChangesTheValueThatBexGetDataReads()
        Host.OpenQuery("ZSALES_Q001")
        Assert.Equal(500.0, Evaluate("=BexSetData(500,""DATA_PROVIDER_1"",""FR"",""4KF0000000000000000000001"")"))
        ' CStr makes the check hold whether the value comes back as the number 500 or as text,
        ' because CStr(500.0) is "500".
        Assert.Equal("500", CStr(Evaluate("=BexGetData(""DATA_PROVIDER_1"",""FR"",""4KF0000000000000000000001"")")))
    End Sub

    <Fact>
    Public Sub BexGetCellDataReadsTheFirstValueOfAStructureMember()
        Host.OpenQuery("ZSALES_Q001")
        Assert.Equal("16", CStr(Evaluate("=BexGetCellData(""4KF0000000000000000000002"","""",""DATA_PROVIDER_1"")")))
    End Sub

    <Fact>
    Public Sub OldCallsReadTheWorkbookIDAndOpenTheWorkbookByIt()
        Host.OpenQuery("ZSALES_Q001")
        WorkbookTests.SaveNewAndClose("Old Call Book")
        WorkbookTests.OpenFromFavourites("Old Call Book")
        ' The workbook name is read on the host first and then placed between quotes as the
        ' formula's only argument.
        Dim lID As String = CStr(Evaluate("=SAPBEXgetWorkbookID(""" & Host.OnHost(Function() CStr(Host.App.ActiveWorkbook.Name)) & """)"))
        Assert.NotEqual("", lID)
        Host.OnHost(Function()
                        ' Closing with False discards changes; adding a blank workbook leaves a
                        ' different workbook active before the old one is read back by its ID.
                        Host.App.ActiveWorkbook.Close(False)
                        Host.App.Workbooks.Add()
                        Return True
                    End Function)
        Evaluate("=SAPBEXreadWorkbook(""" & lID & """)")
        ' The result is polled rather than checked at once, so the reopened workbook's data has
        ' time to arrive on the sheet.
        Assert.True(Host.WaitUntil(Function() QueryTests.SheetHolds(745.75)))
        ' Getting the same ID from the now active workbook shows that the workbook opened by the
        ' ID is the one that was saved.
        Assert.Equal(lID, CStr(Evaluate("=SAPBEXgetWorkbookID(""" & Host.OnHost(Function() CStr(Host.App.ActiveWorkbook.Name)) & """)")))
    End Sub

End Class
