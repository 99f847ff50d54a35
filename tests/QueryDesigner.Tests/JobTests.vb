''' <summary>The query designer's jobs, each run through its command as the main window's command manager runs it.</summary>
<Collection("Designer")>
Public Class JobTests

    <Fact>
    Public Sub NewQueryOnAnInfoProviderFillsTheInfoProviderView()
        Designer.NewQuery("ZSALES_C1")
        Assert.Equal("ZSALES_C1", Designer.App().Query.InfoProvider.Name.Value)
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Assert.Equal("Sales Cube", lTree.Root.Text)
        Assert.Equal(2, Designer.App().Query.InfoProvider.Dimensions.Count)
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBox()
        Designer.App()
        Dim lShown As String = ""
        Dim lDriver As New Designer(Function()
                                        Dim lForm As Form = Designer.TopForm()
                                        If lForm Is Nothing OrElse TypeOf lForm Is QDfMain Then Return False
                                        lShown = lForm.Name
                                        lForm.BeginInvoke(New MethodInvoker(AddressOf lForm.Close))
                                        Return True
                                    End Function)
        Designer.Execute("About")
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.NotEqual("", lShown)
    End Sub
    <Fact>
    Public Sub CheckOfAQueryRestrictedOnAnUnknownValueShowsTheServersMessage()
        Designer.App()
        Dim lTables As New Hashtable
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        Dim lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-1", .DEFTP = "REP", .REUSABLE = "X", .TXTLG = "Countries"})
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-2", .DEFTP = "SEL", .TXTLG = "Country XX"})
        lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!VIRTUAL-1", .TELTUID = "!VIRTUAL-2", .LAYTP = "COL", .POSN = "1", .FLAT_POSN = "0"})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-1", .COMPID = "ZQD_CHECK_TEST"})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-1", .INFOCUBE = "ZSALES_C1"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!VIRTUAL-2", .IOBJNM = "0COUNTRY"})
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!VIRTUAL-2", .IOBJNM = "0COUNTRY", .SIGN = "I", .OPT = "EQ", .LOW = "XX", .LOWFLAG = "1"})
        lTables.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lTables.Add(IRZX0.QueryTableName.RszEltXRef, lXRef)
        lTables.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lTables.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lTables.Add(IRZX0.QueryTableName.RszSelect, lSelect)
        lTables.Add(IRZX0.QueryTableName.RszRange, lRange)
        lTables.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        Dim lGenUniId As String = Nothing, lSubrc As Integer = -1
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lTables, lGenUniId, lSubrc)
        Assert.Equal(4, lSubrc)

        Designer.App().SyncLoadQuery("ZQD_CHECK_TEST")
        Assert.Equal("ZQD_CHECK_TEST", Designer.App().Query.Name.Value)
        Designer.Execute("Check")

        Dim lNumbers As New List(Of Integer)
        For Each lMessage As QDbMessage In QDbMessageManager.MessageList
            lNumbers.Add(lMessage.Number)
        Next
        Assert.Contains(108, lNumbers)
    End Sub
    <Fact>
    Public Sub SaveAsRefusesAnEmptyNameThenSavesAndTheQueryOpensAgain()
        Designer.NewQuery("ZSALES_C1")
        Dim lDriver As New Designer(Designer.Shown("OSDialogForm"), Designer.TypeText("edtTechName", ""), Designer.TypeText("edtDescription", "Saved by the designer"),
                                    Designer.Disabled("btnOK"), Designer.TypeText("edtTechName", "ZQD_SAVEAS"), Designer.Click("btnOK"))
        Designer.Execute("SaveAsQuery")
        Assert.True(lDriver.Done, lDriver.ToString())

        Designer.NewQuery("ZSALES_C1")
        Designer.App().SyncLoadQuery("ZQD_SAVEAS")
        Assert.Equal("ZQD_SAVEAS", Designer.App().Query.Name.Value)
        Assert.Equal("Saved by the designer", Designer.App().Query.Text.Value)
    End Sub
End Class
