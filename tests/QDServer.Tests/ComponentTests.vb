' Tests of the query designer's component calls through CommunicationFactory.RZX0. The constructor
' logs on and Dispose logs off; xUnit builds a new instance for each test, so every test gets its
' own logon. QueryTables builds the table set of a two-element query keyed by
' IRZX0.QueryTableName. rszxComponentSetNew saves it and fills the RszUidServer table with the
' virtual-to-actual uid pairs, which later calls use for reading back, where-used and delete.
' After a refused call, Messages reads the server's messages to check which rule refused it.
Imports SAP.Connector

''' <summary>
''' The query designer's component calls through BExCommunication's RZX0 adapter, as the designer sends them, against the
''' server stand-in: a query of two elements (the query and a restricted key figure it uses) with virtual uids.
''' </summary>
Public Class ComponentTests
    Implements IDisposable

    Public Sub New()
        Dim lDest As New Destination
        lDest.AppServerHost = "localhost"
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = "test1234"
        lDest.Language = "EN"
        CommunicationFactory.LogOn(lDest)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CommunicationFactory.LogOff()
    End Sub

    ''' <summary>The tables of a query on iCube named iName that uses one element restricted to 0COUNTRY = iCountry.</summary>
    Private Shared Function QueryTables(ByVal iName As String, ByVal iCube As String, ByVal iIObj As String, ByVal iUsedUid As String) As Hashtable
        ' The query "!VIRTUAL-1" (REP, reusable) refers through the cross-reference to iUsedUid.
        ' iUsedUid can be the query's own "!VIRTUAL-2" element, an unknown uid or an actual server
        ' uid. The SEL element "!VIRTUAL-2" is restricted to iIObj equal to "DE".
        Dim lTables As New Hashtable
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        Dim lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-1", .DEFTP = "REP", .REUSABLE = "X", .TXTLG = "Sales test"})
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-2", .DEFTP = "SEL", .TXTLG = "Revenue Germany"})
        lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!VIRTUAL-1", .TELTUID = iUsedUid, .LAYTP = "COL", .POSN = "1"})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-1", .COMPID = iName})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-1", .INFOCUBE = iCube})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!VIRTUAL-2", .IOBJNM = iIObj})
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!VIRTUAL-2", .IOBJNM = iIObj, .SIGN = "I", .OPT = "EQ", .LOW = "DE", .LOWFLAG = "1"})
        lTables.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lTables.Add(IRZX0.QueryTableName.RszEltXRef, lXRef)
        lTables.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lTables.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lTables.Add(IRZX0.QueryTableName.RszSelect, lSelect)
        lTables.Add(IRZX0.QueryTableName.RszRange, lRange)
        ' The uid-server table goes in empty; a successful save fills it with one row per saved
        ' element.
        lTables.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        Return lTables
    End Function

    Private Shared Function Messages() As List(Of RRX_MESG)
        Dim lMessages As RRX_MESGTable = Nothing, lSubrc As Integer
        ' The messages of the preceding call are read into lMessages; each test calls this only
        ' after the call it is checking.
        CommunicationFactory.RZX0.rszxMessagesGet("0001", lMessages, lSubrc)
        Return lMessages.Cast(Of RRX_MESG).ToList()
    End Function

    <Fact>
    Public Sub SavedQueryIsReadBackByNameWithServerUidsAndListedForTheOpenDialog()
        Dim lTables As Hashtable = QueryTables("ZQD_SAVE_TEST", "ZSALES_C1", "0COUNTRY", "!VIRTUAL-2")
        Dim lGenUniId As String = Nothing, lSubrc As Integer = -1
        ' A zero return code means the save was accepted.
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lTables, lGenUniId, lSubrc)
        Assert.Equal(0, lSubrc)
        ' Two pairs are expected, one for each element, mapping each virtual uid to its actual
        ' one.
        Dim lMap As Dictionary(Of String, String) = CType(lTables(IRZX0.QueryTableName.RszUidServer), RSZ_X_UID_SERVERTable).Cast(Of RSZ_X_UID_SERVER).ToDictionary(Function(u) u.VIRTUAL, Function(u) u.ACTUAL)
        Assert.Equal(2, lMap.Count)

        Dim lRead As Hashtable = Nothing, lCompUid As String = Nothing, lBackup As Boolean
        ' The query is read back by its name with definition type "REP", not by uid.
        CommunicationFactory.RZX0.rszxComponentGet("ZQD_SAVE_TEST", Nothing, Nothing, False, "REP", Nothing, Nothing, Nothing, lCompUid, lBackup, lRead, lSubrc)
        Assert.Equal(0, lSubrc)
        Assert.Equal(lMap("!VIRTUAL-1"), lCompUid)
        Dim lXRef As RSZ_X_ELTXREF = CType(lRead(IRZX0.QueryTableName.RszEltXRef), RSZ_X_ELTXREFTable).Cast(Of RSZ_X_ELTXREF).Single()
        ' The cross-reference read back points to the actual uid of the restricted element, not to
        ' "!VIRTUAL-2".
        Assert.Equal(lMap("!VIRTUAL-2"), lXRef.TELTUID)
        Assert.Equal({"REP", "SEL"}, CType(lRead(IRZX0.QueryTableName.RszEltDir), RSZ_X_ELTDIRTable).Cast(Of RSZ_X_ELTDIR).Select(Function(e) e.DEFTP).OrderBy(Function(d) d).ToArray())
        Assert.Equal("DE", CType(lRead(IRZX0.QueryTableName.RszRange), RSZ_X_RANGETable).Cast(Of RSZ_X_RANGE).Single().LOW)
        Assert.NotEqual("", CType(lRead(IRZX0.QueryTableName.RszCompDir), RSZ_X_COMPDIRTable).Cast(Of RSZ_X_COMPDIR).Single().TIMESTMP)
        ' The generated id returned by the save is the key under which the query is listed in the
        ' store's "QUERY" rows.
        Dim lListed As DataWarehouseServer.Row = CType(DataWarehouseServer.Store.Get("QUERY", lGenUniId), DataWarehouseServer.Row)
        Assert.Equal("ZQD_SAVE_TEST", lListed.Text("TECHNAME"))
        Assert.Equal("ZSALES_C1", lListed.Text("INFOPROV"))

        ' The same name under another component is refused.
        Dim lSecond As Hashtable = QueryTables("zqd_save_test", "ZSALES_C1", "0COUNTRY", "!VIRTUAL-2")
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lSecond, lGenUniId, lSubrc)
        Assert.Equal(8, lSubrc)
        Assert.Contains(Messages(), Function(m) m.MSGTY = "E" AndAlso m.TXTNR = "103")
    End Sub

    <Fact>
    Public Sub QueryCheckRefusesMissingElementsAndForeignInfoObjectsWithMessages()
        Dim lSubrc As Integer = -1
        ' This table set is valid, so the check returns 0.
        CommunicationFactory.RZX0.rszxQueryCheck("!VIRTUAL-1", False, QueryTables("ZQD_CHECK", "ZSALES_C1", "0COUNTRY", "!VIRTUAL-2"), lSubrc)
        Assert.Equal(0, lSubrc)

        ' Both an unknown element "!VIRTUAL-9" and the info object "0CURRENCY" are expected to be
        ' refused, each with its own error message (104 naming the uid, 105 naming the info
        ' object).
        CommunicationFactory.RZX0.rszxQueryCheck("!VIRTUAL-1", False, QueryTables("ZQD_CHECK", "ZSALES_C1", "0CURRENCY", "!VIRTUAL-9"), lSubrc)
        Assert.Equal(8, lSubrc)
        Dim lMessages As List(Of RRX_MESG) = Messages()
        Assert.Contains(lMessages, Function(m) m.MSGTY = "E" AndAlso m.TXTNR = "104" AndAlso m.MSGV2 = "!VIRTUAL-9")
        Assert.Contains(lMessages, Function(m) m.MSGTY = "E" AndAlso m.TXTNR = "105" AndAlso m.TEXT.Contains("0CURRENCY"))

        ' Nothing of a refused query is saved.
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", QueryTables("ZQD_CHECK", "ZSALES_C1", "0COUNTRY", "!VIRTUAL-9"), Nothing, lSubrc)
        Assert.Equal(8, lSubrc)
        Dim lCompId As String = Nothing, lCompUid As String = Nothing, lNotFound As Boolean, lDefTp As String = Nothing, lCube As String = Nothing, lText As String = Nothing
        ' The existence check confirms that nothing of the refused query was stored, and it leaves
        ' message 023.
        CommunicationFactory.RZX0.rszxComponentExist("ZQD_CHECK", "", True, False, False, lCompId, lCompUid, lNotFound, lDefTp, lCube, lText, lSubrc)
        Assert.True(lNotFound)
        Assert.Contains(Messages(), Function(m) m.TXTNR = "023")
    End Sub

    <Fact>
    Public Sub DeleteIsRefusedWhileAnotherComponentUsesTheElement()
        Dim lRkf As New Hashtable, lSubrc As Integer = -1, lGen As String = Nothing
        Dim lDir As New RSZ_X_ELTDIRTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        ' The reusable restricted key figure is saved on its own with only the directory,
        ' component and cube tables, so its single uid pair is its actual uid.
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-5", .DEFTP = "SEL", .REUSABLE = "X", .TXTLG = "Reusable"})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-5", .COMPID = "ZQD_RKF"})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-5", .INFOCUBE = "ZSALES_C1"})
        lRkf.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lRkf.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lRkf.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lRkf.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-5", Nothing, Nothing, Nothing, "0000000000", lRkf, lGen, lSubrc)
        Assert.Equal(0, lSubrc)
        Dim lRkfUid As String = CType(lRkf(IRZX0.QueryTableName.RszUidServer), RSZ_X_UID_SERVERTable).Cast(Of RSZ_X_UID_SERVER).Single().ACTUAL
        ' This query refers to the stored element by its actual uid, which makes "ZQD_USER" a user
        ' of it.
        Dim lQuery As Hashtable = QueryTables("ZQD_USER", "ZSALES_C1", "0COUNTRY", lRkfUid)
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lQuery, lGen, lSubrc)
        Assert.Equal(0, lSubrc)
        ' The query's save maps two uids, so the query's uid is picked by its virtual name.
        Dim lQueryUid As String = CType(lQuery(IRZX0.QueryTableName.RszUidServer), RSZ_X_UID_SERVERTable).Cast(Of RSZ_X_UID_SERVER).First(Function(u) u.VIRTUAL = "!VIRTUAL-1").ACTUAL

        Dim lUsed As RSZ_X_WHERE_USED_INFOTable = Nothing
        CommunicationFactory.RZX0.rszxWhereUsedListGet(lRkfUid, False, lUsed, lSubrc)
        Assert.Equal({"ZQD_USER"}, lUsed.Cast(Of RSZ_X_WHERE_USED_INFO).Select(Function(u) u.TECHNAME).ToArray())
        ' The element is still used by "ZQD_USER", so deleting it returns 8 with message 110.
        CommunicationFactory.RZX0.rszxComponentDelete(lRkfUid, "", False, lSubrc)
        Assert.Equal(8, lSubrc)
        Assert.Contains(Messages(), Function(m) m.TXTNR = "110")

        ' Deleting the using query first also removes it from the store's "QUERY" rows. After that
        ' the element has no user left and its delete returns 0.
        CommunicationFactory.RZX0.rszxComponentDelete(lQueryUid, "", False, lSubrc)
        Assert.Equal(0, lSubrc)
        Assert.Null(DataWarehouseServer.Store.Get("QUERY", lQueryUid))
        CommunicationFactory.RZX0.rszxComponentDelete(lRkfUid, "", False, lSubrc)
        Assert.Equal(0, lSubrc)
    End Sub
End Class
