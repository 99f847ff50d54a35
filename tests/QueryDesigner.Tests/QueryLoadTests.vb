''' <summary>
''' The query designer's model loaded from the server stand-in: a query saved there is read back through
''' RSZ_X_COMPONENT_GET as the open command does (QDbQuery.Load).
''' </summary>
<Collection("Designer")>
Public Class QueryLoadTests

    ''' <summary>
    ''' xUnit runs the constructor before each test, so the designer session exists before the test
    ''' saves to the server.
    ''' </summary>
    Public Sub New()
        Designer.App()
    End Sub

    <Fact>
    Public Sub QueryIsLoadedWithItsInfoProviderAndTheRestrictedKeyFigureInTheColumns()
        ' The tables describe one component. The REP row carries the query's text, and the SEL row
        ' carries the element "Revenue Germany". The cross reference places the SEL element under
        ' the query in the columns (LAYTP "COL").
        Dim lTables As New Hashtable
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        Dim lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-1", .DEFTP = "REP", .REUSABLE = "X", .TXTLG = "Sales by country"})
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-2", .DEFTP = "SEL", .TXTLG = "Revenue Germany"})
        lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!VIRTUAL-1", .TELTUID = "!VIRTUAL-2", .LAYTP = "COL", .POSN = "1", .FLAT_POSN = "0"})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-1", .COMPID = "ZQD_LOAD_TEST"})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-1", .INFOCUBE = "ZSALES_C1"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!VIRTUAL-2", .IOBJNM = "0COUNTRY"})
        ' The range on 0COUNTRY with LOW "DE" is the restriction that the SEL element carries.
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!VIRTUAL-2", .IOBJNM = "0COUNTRY", .SIGN = "I", .OPT = "EQ", .LOW = "DE", .LOWFLAG = "1"})
        lTables.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lTables.Add(IRZX0.QueryTableName.RszEltXRef, lXRef)
        lTables.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lTables.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lTables.Add(IRZX0.QueryTableName.RszSelect, lSelect)
        lTables.Add(IRZX0.QueryTableName.RszRange, lRange)
        lTables.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        Dim lGenUniId As String = Nothing, lSubrc As Integer = -1
        ' This saves the tables on the server under COMPID ZQD_LOAD_TEST. lSubrc starts at -1, so
        ' the assert shows that the call itself set it to 0.
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lTables, lGenUniId, lSubrc)
        Assert.Equal(0, lSubrc)

        ' Load reads the component back by its COMPID, so the query's name, InfoProvider and
        ' columns must all come from the tables saved above.
        Dim lQuery As QDbQuery = QDbQuery.Load("ZQD_LOAD_TEST")

        Assert.NotNull(lQuery)
        Assert.Equal("ZQD_LOAD_TEST", lQuery.Name.Value)
        Assert.Equal("ZSALES_C1", lQuery.InfoProvider.Name.Value)
        Dim lColumns As New List(Of QDbElement)
        ' Columns.Using is copied into a list so that Assert.Single can check how many elements
        ' the load placed there.
        For Each lElement As QDbElement In lQuery.Sheet.Columns.Using
            lColumns.Add(lElement)
        Next
        ' Assert.Single fails unless the columns hold exactly one element, and that element's text
        ' must be the SEL row's TXTLG.
        Dim lRestricted As QDbElement = Assert.Single(lColumns)
        Assert.Equal("Revenue Germany", lRestricted.Text.Value)
    End Sub
End Class
