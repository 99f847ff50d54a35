''' <summary>Design mode on and off from the design toolbox.</summary>
Public Class DesignModeTests

    ''' <summary>
    ''' Reads the toolbar button's State on the host's thread; as in Office command bars, 0 is up
    ''' and -1 pressed, so each click flips it.
    ''' </summary>
    Private Shared Function DesignButtonState() As Integer
        Return Host.OnHost(Function() CInt(Host.App.CommandBars("BEx Design Toolbox").Controls("BExDesignMode").State))
    End Function

    <Fact>
    Public Sub DesignModeButtonSwitchesTheWorkbookIntoDesignModeAndBack()
        Host.OpenQuery("ZSALES_Q001")
        Assert.Equal(0, DesignButtonState())
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Assert.Equal(-1, DesignButtonState())
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Assert.Equal(0, DesignButtonState())
    End Sub

End Class
