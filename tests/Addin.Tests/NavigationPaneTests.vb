''' <summary>A navigation pane inserted in design mode and set up in its properties dialog (a class of its own: run before
''' DesignItemTests' grid that creates its data provider, in one process, that test's search in the open dialog at times stays
''' disabled).</summary>
Public Class NavigationPaneTests

    <Fact>
    Public Sub CustomStyleShowsEachChosenCharacteristicOnItsOwnTwoRows()
        Host.OpenQuery("ZSALES_Q001")
        Try
            Dim lPane As Object = DesignItemTests.Insert(2, 5, "BExItemNavBlock")
            Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExItemNavBlockProperties",
                Function(f)
                    If Host.Find(f, "tbxItemName").Text = "" Then Return False
                    CType(Host.Find(f, "cbxDataProviderName"), ComboBox).SelectedItem = "DATA_PROVIDER_1"
                    CType(Host.Find(f, "rdbCustomStyle"), RadioButton).Checked = True
                    CType(Host.Find(f, "TabControl1"), TabControl).SelectedTab = CType(Host.Find(f, "tabDimesions"), TabPage)
                    Return True
                End Function,
                Function(f)
                    Dim lPool As ListView = CType(Host.Find(f, "ltvDimensionPool"), ListView)
                    For Each lItem As ListViewItem In lPool.Items
                        lItem.Selected = lItem.Text = "Calendar Year" OrElse lItem.Text = "Country"
                    Next
                    Return lPool.SelectedItems.Count = 2
                End Function, ViewTests.Click("btnMoveRight"), ViewTests.Click("cmdOkay"))
            ' A click on the pane's design shape runs its macro with the shape as caller.
            Dim lShape As Object = lPane.GetType().GetProperty("DesignShape", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lPane)
            GetType(Excel.HostProgram).GetField("Caller", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, lShape.Name)
            Host.RunMacro("DesignIconClicked")
            Host.WaitForBackend()
            Assert.True(lDone())
        Finally
            DesignItemTests.DesignModeOff()
        End Try
        Host.WaitForBackend()
        ' Each characteristic takes its caption row and the filter text row below it.
        Assert.Equal("Calendar Year", Host.OnHost(Function() CStr(Host.App.ActiveSheet.Range("E2").Value)))
        Assert.Equal("Country", Host.OnHost(Function() CStr(Host.App.ActiveSheet.Range("E4").Value)))
    End Sub

    <Fact>
    Public Sub RadioButtonGroupTextAndFilterListPropertiesBuildWithoutAnItem()
        For Each lName As String In {"BExItemRadioProperties", "BExItemTextElementProperties", "BExItemFilterProperties"}
            Dim lType As Type = GetType(dramevel.bi.et.analyzer.addin.BExConnect).Assembly.GetType("dramevel.bi.et.analyzer.addin." & lName)
            CType(lType.GetConstructor(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing).Invoke(Nothing), Form).Dispose()
        Next
    End Sub

End Class
