' Saves a restricted key figure and two queries that use it directly on the server, then opens one
' of those queries in the designer and runs where-used on the key figure's column node. The
' external-references node of the where-used tree is then selected and expanded, and the other
' query is expected to appear among that tree's nodes. SaveUser writes the query tables straight
' through RZX0, so the queries that use the key figure need no designer steps.
Imports Syncfusion.Windows.Forms.Tools

''' <summary>
''' The where-used command on a reusable restricted key figure: the external references, fetched from the server
''' (RSZ_X_WHERE_USED_LIST_GET) once their node is expanded, show the query that uses it.
''' </summary>
<Collection("Designer")>
Public Class WhereUsedTests

    <Fact>
    Public Sub WhereUsedListShowsTheQueryThatUsesAReusableKeyFigure()
        Dim lRkfUid As String = Designer.SaveRestrictedOnServer("ZQD_WU_RKF", "Revenue Italy", "IT")

        ' Two queries use the key figure: the report is the one the list must show, and the
        ' overview is the one opened in the designer.
        SaveUser("ZQD_WU_REPORT", "Italy report", lRkfUid)
        SaveUser("ZQD_WU_USER", "Italy overview", lRkfUid)

        Designer.App().SyncLoadQuery("ZQD_WU_USER")
        Designer.WaitForCheck()
        Dim lColumns As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.Column)
        Dim lNode As QDbViewNode = Designer.Nodes(lColumns.Root).First(Function(n) n.Text = "Revenue Italy")
        Designer.SelectNode(lNode)
        Designer.Execute("WhereUsed")

        Dim lWhereUsed As QDuHeaderTree = Designer.App().MainWindow.oWhereUsed
        ' The node is chosen by its model, the external-use group, and not by its text.
        Dim lExternal As QDbViewNode = Designer.Nodes(lWhereUsed.Root).First(Function(n) TypeOf n.ModelObject Is QDbWhereUsedInfo AndAlso CType(n.ModelObject, QDbWhereUsedInfo).Type = QDeWhereUsedType.UsedNodeExternal)
        lWhereUsed.trvTree.SelectedNode = lExternal
        ' The predicate names the node expected after the references are fetched for the expanded
        ' node.
        Designer.Expand(lExternal, Function(n) n.Text.Contains("Italy report"))

        Assert.Contains(Designer.Nodes(lWhereUsed.Root), Function(n) n.Text.Contains("Italy report"))
    End Sub

    ''' <summary>Stores a query on ZSALES_C1 whose columns hold the element iUsedUid.</summary>
    Private Shared Sub SaveUser(ByVal iName As String, ByVal iText As String, ByVal iUsedUid As String)
        Dim lQuery As New Hashtable, lGen As String = Nothing, lSubrc As Integer = -1
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-1", .DEFTP = "REP", .REUSABLE = "X", .TXTLG = iText})
        lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!VIRTUAL-1", .TELTUID = iUsedUid, .LAYTP = "COL", .POSN = "1", .FLAT_POSN = "0"})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-1", .COMPID = iName})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-1", .INFOCUBE = "ZSALES_C1"})
        lQuery.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lQuery.Add(IRZX0.QueryTableName.RszEltXRef, lXRef)
        lQuery.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lQuery.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lQuery.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        ' All three query-side tables are keyed to !VIRTUAL-1 as in QueryLoadTests. lSubrc starts
        ' at -1, so the assert shows that the save itself reported 0.
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lQuery, lGen, lSubrc)
        Assert.Equal(0, lSubrc)
    End Sub
End Class
