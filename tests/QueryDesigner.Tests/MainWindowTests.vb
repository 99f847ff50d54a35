''' <summary>The designer's main window: views, preview, options, exit, run through the commands as the menu runs them.</summary>
<Collection("Designer")>
Public Class MainWindowTests

    <Fact>
    Public Sub ViewCommandShowsItsViewAndClosingHidesIt()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        Dim lCommand As QDbCommandViewBase = CType(QDbApplicationData.Commands().Item("ViewWhereUsed"), QDbCommandViewBase)
        Dim lView As Control = lCommand.ViewControl
        Designer.Execute("ViewWhereUsed")
        Settle()
        Assert.True(lView.Visible)
        Assert.True(lCommand.Checked)
        Designer.App().CurrentCommandManager.DoViewCommand(QDeAreaType.WhereUsedInfo, QDeViewOpenMode.Close)
        Settle()
        Assert.False(lView.Visible)
        Assert.False(lCommand.Checked)
    End Sub

    Private Shared Sub Settle()
        Dim lEnd As DateTime = DateTime.Now.AddMilliseconds(400)
        While DateTime.Now < lEnd
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        End While
    End Sub
End Class
