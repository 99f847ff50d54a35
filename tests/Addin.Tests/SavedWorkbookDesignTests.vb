Imports dramevel.bi.et.Communication

''' <summary>Design mode and items in a workbook saved to the server and in its copy opened again beside it (a class of its own: the
''' add-in takes the first open workbook without custom document properties for the one renamed by Save As).</summary>
Public Class SavedWorkbookDesignTests

    ''' <summary>Switches design mode on and off in the active workbook; a server error box is closed (it ends the connection).</summary>
    Private Shared Sub DesignModeOnAndOff()
        Host.WhenFormOpens("BExServerError", Sub(f) f.Close())
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Host.WaitForBackend()
        Assert.True(CommunicationFactory.Connected)
        Assert.Equal(0, Host.OnHost(Function() CInt(Host.App.CommandBars("BEx Design Toolbox").Controls("BExDesignMode").State)))
    End Sub

    <Fact>
    Public Sub WorkbookSavedAsAndOpenedAgainBesideItSwitchesDesignMode()
        Host.OpenQuery("ZSALES_Q001")
        WorkbookTests.SaveNew("Twice Open Book")
        ' Saved As, the workbook is renamed; its items' shapes follow the new name.
        DesignModeOnAndOff()
        ' The copy opened again holds its data provider in its page, which the server learns at the refresh.
        WorkbookTests.OpenFromFavourites("Twice Open Book")
        DesignModeOnAndOff()
        ' Back in analysis mode the copy is refreshed from the server.
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(745.75)))
    End Sub

    <Fact>
    Public Sub QueryOpensOnceAWorkbookWithANavigationPaneIsSavedAsAndClosed()
        Host.OpenQuery("ZSALES_Q001")
        DesignItemTests.ChangeInPropertiesDialog(DesignItemTests.Insert(2, 5, "BExItemNavBlock"))
        DesignItemTests.DesignModeOff()
        ' Closed, the navigation pane frees its icons, which name the workbook's new name; the next query's grid takes one.
        WorkbookTests.SaveNewAndClose("Navigation Book")
        Host.OpenQuery("ZSALES_Q001")
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(745.75)))
        ' The query's workbook is left closed: none unsaved stays open for the other test's Save As.
        Host.OnHost(Function()
                        Host.App.ActiveWorkbook.Close(False)
                        Return True
                    End Function)
    End Sub

End Class
