''' <summary>Changing variable values: the variable screen on opening a query with a mandatory variable, and again from the toolbar.</summary>
Public Class VariableTests

    ''' <summary>When the variable screen opens, types the value into its first selector box and presses OK.</summary>
    Private Shared Sub EnterVariableWhenAsked(ByVal iValue As String)
        Host.WhenFormOpens("BExVarScreen",
            Sub(f)
                Host.Find(f, "cbxValueHelp").Text = iValue
                CType(Host.Find(f, "cmdOk"), Button).PerformClick()
            End Sub)
    End Sub

    ''' <summary>Opens ZSALES_Q002; on its variable screen iOnScreen acts as the user, then OK is pressed.</summary>
    Private Shared Sub OpenWithScreen(ByVal iOnScreen As Action(Of Form))
        Host.LogOnWhenAsked()
        Host.WhenFormOpens("BExVarScreen",
            Sub(f)
                iOnScreen(f)
                CType(Host.Find(f, "cmdOk"), Button).PerformClick()
            End Sub)
        Host.OnHost(Function()
                        Host.Connect.RunQuery("ZSALES_Q002")
                        Return True
                    End Function)
    End Sub

    <Fact>
    Public Sub ValueHelpOfTheVariableEntersTheValueChosenInTheSelector()
        Dim lAfterHelp As DialogResult = DialogResult.Abort
        OpenWithScreen(
            Sub(f)
                Host.WhenFormOpens("SelUIDialogForm",
                    Sub(s)
                        For Each lItem As ListViewItem In s.Controls.Find("mTableView", True).Cast(Of ListView)().SelectMany(Function(v) v.Items.Cast(Of ListViewItem)())
                            lItem.Selected = lItem.Text = "France"
                        Next
                        CType(Host.Find(s, "btnOK"), Button).PerformClick()
                    End Sub,
                    Function(s) s.Controls.Find("mTableView", True).Cast(Of ListView)().Any(Function(v) v.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "France")))
                CType(Host.Find(f, "cmdValueHelp"), Button).PerformClick()
                lAfterHelp = f.DialogResult
            End Sub)
        Assert.True(Host.WaitUntil(Function() QueryTests.SheetHolds(135.25)))
        ' the screen stays open after the value help (it was ended for want of the value help's parameters)
        Assert.Equal(DialogResult.None, lAfterHelp)
    End Sub

    <Fact>
    Public Sub VariantSavedAsKeepsTheValuesAndTheLayoutOfTheScreen()
        Dim lOpened, lRebuilt As Size
        OpenWithScreen(
            Sub(f)
                lOpened = f.ClientSize
                Host.Find(f, "cbxValueHelp").Text = "FR"
                Host.WhenFormOpens("BExSaveAsVariant",
                    Sub(d)
                        Host.Find(d, "txtDescription").Text = "France only"
                        CType(Host.Find(d, "cmdOk"), Button).PerformClick()
                    End Sub)
                CType(Host.Find(f, "cmdSaveAs"), Button).PerformClick()
                lRebuilt = f.ClientSize
            End Sub)
        Assert.True(Host.WaitUntil(Function() QueryTests.SheetHolds(135.25)))
        ' the screen rebuilt after the Save As has the size it opened with, as scaled to its font (its Check and variant buttons were cut off)
        Assert.Equal(lOpened, lRebuilt)
        Dim lVariant As DataWarehouseServer.Row = CType(DataWarehouseServer.Store.Get("VARIANT", "TESTUSER|ZSALES_Q002|FRANCE_ONLY"), DataWarehouseServer.Row)
        Assert.Equal("FR", CType(lVariant("VALUES"), Dictionary(Of String, List(Of DataWarehouseServer.Selection)))("ZCOUNTRY").Single().Low)
    End Sub

    <Fact>
    Public Sub ChangeVariableValuesRendersTheGridForTheNewValue()
        Host.LogOnWhenAsked()
        EnterVariableWhenAsked("DE")
        Host.OnHost(Function()
                        Host.Connect.RunQuery("ZSALES_Q002")
                        Return True
                    End Function)
        Assert.True(Host.WaitUntil(Function() QueryTests.SheetHolds(200.5)))
        ' The toolbar drops a click while the add-in's backend thread is still busy, as it does for a user.
        Host.WaitForBackend()
        EnterVariableWhenAsked("US")
        Host.ClickButton("BEx Analysis Toolbox", "BExRefreshVariables")
        Assert.True(Host.WaitUntil(Function() QueryTests.SheetHolds(350.0)))
        Assert.False(Host.OnHost(Function() QueryTests.SheetHolds(200.5)))
    End Sub

End Class
