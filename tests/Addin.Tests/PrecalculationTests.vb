Imports dramevel.bi.et.precalculation

''' <summary>
''' The precalculation (dramevelbietprecalculation) as its host runs it: Excel.Application of its own, the macro workbook opened and the add-in
''' logged on in the caller's server session, a workbook refreshed and handed back. No host program runs beside it.
''' </summary>
Public Class PrecalculationTests

    <Fact>
    Public Sub WorkbookSavedToTheServerIsRefreshedAndHandedBack()
        Dim lSession As New SAP.Connector.SAPConnection("USER=TESTUSER PASSWD=test1234")
        lSession.Open()
        Dim lPrec As New BexExcelPrecDll
        Dim lMessage As String = "", lError As Exception = Nothing, lTrace As String = ""
        Assert.True(lPrec.InitConnection("00", "TESTUSER", "sapgw00", "localhost", CStr(lSession.RfcHandle), "X", lMessage))

        ' A workbook of the query, its value overwritten, saved to the server.
        Host.AddIn.RunQuery("ZSALES_Q001")
        Host.WaitForBackend()
        Dim lSheet As Object = lPrec.ExcelApp.ActiveSheet
        For r As Integer = 1 To 30
            For c As Integer = 1 To 10
                If Object.Equals(lSheet.Cells(r, c).Value, 745.75) Then lSheet.Cells(r, c).Value = "stale"
            Next
        Next
        Dim lSaved As Func(Of Boolean) = ViewTests.DriveDialog("OSDialogForm", ViewTests.View("FA"), ViewTests.TypeText("edtDescription", "Precalculated Book"), ViewTests.Click("btnOK"))
        lPrec.ExcelApp.Run("BExAnalyzer.xla!MenuSaveNewWorkbook")
        Assert.True(lSaved())
        Host.WaitForBackend()
        lPrec.ExcelApp.ActiveWorkbook.Close(False)
        Dim lStored As Object = DataWarehouseServer.Store.Keys("WORKBOOK").Select(Function(k) DataWarehouseServer.Store.Get("WORKBOOK", k)).First(Function(r) r("TEXT") = "Precalculated Book")

        ' The precalculation host's part.
        IO.File.WriteAllBytes(lPrec.FileName(), CType(lStored("CONTENT"), List(Of Byte())).SelectMany(Function(b) b).ToArray())
        Assert.True(lPrec.Calculate(lPrec.FileName(), "", Nothing, lError, lTrace))
        Dim lResult As String = Text.Encoding.UTF8.GetString(lPrec.GetBytes)
        Assert.Contains(">745.75<", lResult)
        Assert.DoesNotContain("stale", lResult)
    End Sub

End Class
