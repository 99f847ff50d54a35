''' <summary>The designer's delete commands on objects stored on the server (Yes to the warning): the object is gone from the server afterwards.</summary>
<Collection("Designer")>
Public Class DeleteTests

    <Fact>
    Public Sub DeleteQueryRemovesTheOpenQueryFromTheServer()
        ' SaveOnServer returns the server's return code. Asserting 0 makes sure the query and its
        ' restricted key figure really exist before the delete is tried.
        Assert.Equal(0, Designer.SaveOnServer("ZQD_DELETE", "FR"))
        Designer.App().SyncLoadQuery("ZQD_DELETE")
        Designer.WaitForCheck()
        Assert.True(Exists("ZQD_DELETE"))

        ' The warning box is modal, so the driver's timer must be running before Execute opens it.
        ' The timer's step clicks Yes while the command waits.
        Dim lDriver As New Designer(Designer.Shown("QDfMessageBox"), AddressOf AnswerYes)
        Designer.Execute("DeleteQuery")
        Assert.True(lDriver.Done, lDriver.ToString())

        Assert.False(Exists("ZQD_DELETE"))
    End Sub

    <Fact>
    Public Sub DeleteOfAReusableKeyFigureInTheInfoProviderViewRemovesItFromTheServer()
        Designer.SaveRestrictedOnServer("ZQD_DEL_RKF", "Revenue UK", "GB")

        Designer.NewQuery("ZSALES_C1")
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Dim lFolder As QDbViewNode = Designer.Nodes(lTree.Root).First(Function(n) n.Text = "Restricted key figures")
        ' The folder's children are loaded by a thread, so Expand pumps events until "Revenue UK"
        ' appears or 10 s have passed.
        Designer.Expand(lFolder, Function(n) n.Text = "Revenue UK")
        Designer.SelectNode(Designer.Nodes(lFolder).First(Function(n) n.Text = "Revenue UK"))

        Dim lDriver As New Designer(Designer.Shown("QDfMessageBox"), AddressOf AnswerYes)
        Designer.Execute("Delete")
        Assert.True(lDriver.Done, lDriver.ToString())

        Assert.False(Exists("ZQD_DEL_RKF"))
        ' The node must also have left the folder's whole subtree, not only the server.
        Assert.DoesNotContain(Designer.Nodes(lFolder), Function(n) n.Text = "Revenue UK")
    End Sub

    Private Shared Function AnswerYes() As Boolean
        ' Yes is found by its DialogResult, not its text. Returning False makes the driver retry
        ' on its next tick until the box shows its buttons.
        Dim lYes As Button = Designer.TopForm().Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes)
        If lYes Is Nothing Then Return False
        ' BeginInvoke posts the click, so the step returns before the modal box closes.
        lYes.BeginInvoke(New MethodInvoker(AddressOf lYes.PerformClick))
        Return True
    End Function

    Private Shared Function Exists(ByVal iName As String) As Boolean
        Dim lId As String = Nothing, lUid As String = Nothing, lNotFound As Boolean, lDefTp As String = Nothing, lCube As String = Nothing, lText As String = Nothing, lSubrc As Integer
        ' Only lNotFound is read; the other ByRef arguments just fill the call.
        CommunicationFactory.RZX0.rszxComponentExist(iName, "", True, False, False, lId, lUid, lNotFound, lDefTp, lCube, lText, lSubrc)
        Return Not lNotFound
    End Function
End Class
