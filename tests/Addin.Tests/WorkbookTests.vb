''' <summary>Saving the workbook to the server through the open/save dialog and opening it again.</summary>
Public Class WorkbookTests

    Private Shared Function Caption() As String
        Return CStr(Host.App.ActiveWorkbook.Windows(1).Caption)
    End Function

    ''' <summary>Saves the active workbook to the server as a new workbook in the favourites.</summary>
    Friend Shared Sub SaveNew(ByVal iText As String)
        Dim lSaved As Func(Of Boolean) = ViewTests.DriveDialog("OSDialogForm", ViewTests.View("FA"), ViewTests.TypeText("edtDescription", iText), ViewTests.Click("btnOK"))
        Host.RunMacro("MenuSaveNewWorkbook")
        Assert.True(lSaved())
        Host.WaitForBackend()
    End Sub

    ''' <summary>Saves the active workbook to the server as a new workbook in the favourites, and closes it.</summary>
    Friend Shared Sub SaveNewAndClose(ByVal iText As String)
        SaveNew(iText)
        Host.OnHost(Function()
                        Host.App.ActiveWorkbook.Close(False)
                        Return True
                    End Function)
    End Sub

    Friend Shared Sub OpenFromFavourites(ByVal iText As String)
        Dim lOpened As Func(Of Boolean) = ViewTests.DriveDialog("OSDialogForm", ViewTests.View("FA"), ViewTests.SelectEntry(iText), ViewTests.Click("btnOK"))
        Host.RunMacro("MenuOpenWorkbook")
        Assert.True(lOpened())
        Assert.True(Host.WaitUntil(Function() Caption() = iText))
    End Sub

    <Fact>
    Public Sub WorkbookSavedToTheServerOpensAgainAndSavesInPlace()
        Host.OpenQuery("ZSALES_Q001")
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(745.75)))
        SaveNewAndClose("Saved Sales Book")
        ' The same query runs again into a new workbook of this host.
        Host.OpenQuery("ZSALES_Q001")
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(745.75)))
        ' Design mode switches on and off with the saved workbook closed.
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Assert.Equal(0, Host.OnHost(Function() CInt(Host.App.CommandBars("BEx Design Toolbox").Controls("BExDesignMode").State)))
        OpenFromFavourites("Saved Sales Book")
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(745.75)))

        ' Saved again in place under the same ID, the changed workbook is what opens next.
        Host.OnHost(Function()
                        Host.App.ActiveSheet.Cells(40, 1).Value = "changed"
                        Return True
                    End Function)
        Host.RunMacro("MenuSaveExistingWorkbook")
        Host.WaitForBackend()
        Host.OnHost(Function()
                        Host.App.ActiveWorkbook.Close(False)
                        Return True
                    End Function)
        OpenFromFavourites("Saved Sales Book")
        Assert.Equal("changed", Host.OnHost(Function() CStr(Host.App.ActiveSheet.Cells(40, 1).Value)))
    End Sub

    <Fact>
    Public Sub SaveWorkbookAsOfTheMainMenuAsksForANewWorkbookAlsoForOneFromTheServer()
        Host.OpenQuery("ZSALES_Q001")
        SaveNewAndClose("Menu Sales Book")
        OpenFromFavourites("Menu Sales Book")
        Dim lSaved As Func(Of Boolean) = ViewTests.DriveDialog("OSDialogForm", ViewTests.View("FA"), ViewTests.TypeText("edtDescription", "Menu Sales Copy"), ViewTests.Click("btnOK"))
        ' The entry of the add-in's menu in the host's menu bar runs its macro.
        Host.OnHost(Function()
                        For Each lMenu As Object In Host.App.CommandBars(1).Controls
                            For Each lEntry As Object In If(TypeName(lMenu) = "CommandBarPopup", lMenu.Controls, New Object() {})
                                If lEntry.Caption = "&Save Workbook As..." Then Return Host.App.Run(lEntry.OnAction)
                            Next
                        Next
                        Return Nothing
                    End Function)
        Assert.True(lSaved())
    End Sub

End Class
