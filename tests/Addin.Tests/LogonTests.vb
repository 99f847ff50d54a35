Imports dramevel.bi.et.Communication

''' <summary>Logon from the add-in's menu, as the command bar macro calls it.</summary>
Public Class LogonTests

    <Fact>
    Public Sub ServerConnectionMacroLogsOnAndSwitchesTheConnectionButtons()
        CommunicationFactory.LogOff()
        Host.LogOnWhenAsked()
        Host.RunMacro("MenuServerConnection")
        Assert.True(CommunicationFactory.Connected)
        Dim lBar As Object = Host.App.CommandBars("BEx Analysis Toolbox")
        Assert.True(CBool(lBar.Controls("BExConnectionConnected").Visible))
        Assert.False(CBool(lBar.Controls("BExConnectionDisconnected").Visible))
    End Sub

End Class
