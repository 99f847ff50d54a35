''' <summary>The designer's delete commands on objects stored on the server (Yes to the warning): the object is gone from the server afterwards.</summary>
<Collection("Designer")>
Public Class DeleteTests

    <Fact>
    Public Sub DeleteQueryRemovesTheOpenQueryFromTheServer()
        Assert.Equal(0, Designer.SaveOnServer("ZQD_DELETE", "FR"))
        Designer.App().SyncLoadQuery("ZQD_DELETE")
        Designer.WaitForCheck()
        Assert.True(Exists("ZQD_DELETE"))

        Dim lDriver As New Designer(Designer.Shown("QDfMessageBox"), AddressOf AnswerYes)
        Designer.Execute("DeleteQuery")
        Assert.True(lDriver.Done, lDriver.ToString())

        Assert.False(Exists("ZQD_DELETE"))
    End Sub

    <Fact>
    Public Sub DeleteOfAReusableKeyFigureInTheInfoProviderViewRemovesItFromTheServer()
        Designer.App()
        Dim lRkf As New Hashtable, lSubrc As Integer = -1, lGen As String = Nothing
        Dim lDir As New RSZ_X_ELTDIRTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        Dim lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-1", .DEFTP = "SEL", .REUSABLE = "X", .TXTLG = "Revenue UK"})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-1", .COMPID = "ZQD_DEL_RKF"})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-1", .INFOCUBE = "ZSALES_C1"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!VIRTUAL-1", .IOBJNM = "0COUNTRY"})
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!VIRTUAL-1", .IOBJNM = "0COUNTRY", .SIGN = "I", .OPT = "EQ", .LOW = "GB", .LOWFLAG = "1"})
        lRkf.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lRkf.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lRkf.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lRkf.Add(IRZX0.QueryTableName.RszSelect, lSelect)
        lRkf.Add(IRZX0.QueryTableName.RszRange, lRange)
        lRkf.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lRkf, lGen, lSubrc)
        Assert.Equal(0, lSubrc)

        Designer.NewQuery("ZSALES_C1")
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Dim lFolder As QDbViewNode = Designer.Nodes(lTree.Root).First(Function(n) n.Text = "Restricted key figures")
        lFolder.Expanded = True
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(10)
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop Until Designer.Nodes(lFolder).Any(Function(n) n.Text = "Revenue UK") OrElse DateTime.Now > lEnd
        Designer.SelectNode(Designer.Nodes(lFolder).First(Function(n) n.Text = "Revenue UK"))

        Dim lDriver As New Designer(Designer.Shown("QDfMessageBox"), AddressOf AnswerYes)
        Designer.Execute("Delete")
        Assert.True(lDriver.Done, lDriver.ToString())

        Assert.False(Exists("ZQD_DEL_RKF"))
        Assert.DoesNotContain(Designer.Nodes(lFolder), Function(n) n.Text = "Revenue UK")
    End Sub

    Private Shared Function AnswerYes() As Boolean
        Dim lYes As Button = Designer.TopForm().Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes)
        If lYes Is Nothing Then Return False
        lYes.BeginInvoke(New MethodInvoker(AddressOf lYes.PerformClick))
        Return True
    End Function

    Private Shared Function Exists(ByVal iName As String) As Boolean
        Dim lId As String = Nothing, lUid As String = Nothing, lNotFound As Boolean, lDefTp As String = Nothing, lCube As String = Nothing, lText As String = Nothing, lSubrc As Integer
        CommunicationFactory.RZX0.rszxComponentExist(iName, "", True, False, False, lId, lUid, lNotFound, lDefTp, lCube, lText, lSubrc)
        Return Not lNotFound
    End Function
End Class
