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
