Imports dramevel.bi.et.selector.BExSelectorDialog

''' <summary>
''' The selector dialogs opened under Xvfb; a handler on System.Windows.Forms.Application.Idle acts as the user.
''' </summary>
<Collection("Server")>
Public Class DialogTests

    Private Shared Sub WhenShown(ByVal iAction As Action(Of Form))
        Dim lHandler As EventHandler = Nothing
        lHandler = Sub(s, e)
                       Dim lForms As FormCollection = System.Windows.Forms.Application.OpenForms
                       If lForms.Count = 0 OrElse Not lForms(lForms.Count - 1).Visible Then Exit Sub
                       RemoveHandler System.Windows.Forms.Application.Idle, lHandler
                       Dim lForm As Form = lForms(lForms.Count - 1)
                       Dim lTimer As New Timer With {.Interval = 1500}
                       AddHandler lTimer.Tick, Sub(t, a)
                                                   lTimer.Stop()
                                                   iAction(lForm)
                                               End Sub
                       lTimer.Start()
                   End Sub
        AddHandler System.Windows.Forms.Application.Idle, lHandler
    End Sub

    Private Shared Function Button(ByVal iForm As Form, ByVal iName As String) As Button
        Return CType(iForm.Controls.Find(iName, True)(0), Button)
    End Function

    <Fact>
    Public Sub ValueHelpDialogReturnsTheChosenValueOnOk()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.ValueHelpTool, "0COUNTRY")
            Dim lValues As ISelFullSelectedValues = Nothing
            lContext.ValueSource.LoadInfoObject("0COUNTRY", lContext.SelectionObject)
            lContext.ValueSource.ValidateInputString("FR", lContext.SelectionObject, Nothing, lValues, Nothing, Nothing)
            Dim lDialog As New SelUIDialog
            lDialog.SelectorContext = lContext
            lDialog.Selections = lValues
            WhenShown(Sub(f) Button(f, "btnOK").PerformClick())
            Assert.True(lDialog.ShowSelector())
            Assert.Equal(1, lDialog.Selections.Count)
            Assert.Equal("Germany", lDialog.Selections(0).ValueLowText)
        End Using
    End Sub

    <Fact>
    Public Sub HierarchySelectorReturnsTheChosenHierarchy()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.QueryDefinition, "0COUNTRY")
            lContext.ValueSource.LoadInfoObject("0COUNTRY", lContext.SelectionObject)
            lContext.ValueSource.LoadHierarchies("0COUNTRY", lContext.SelectionObject.Hierarchies)
            Dim lSelector As New SelUIHierarchySelector
            lSelector.SelectorContext = lContext
            Dim lResult As New SelSelectedValues("test")
            lSelector.Selections = lResult
            WhenShown(Sub(f)
                          CType(f.Controls.Find("rdbHierarchyName", True)(0), RadioButton).Checked = True
                          CType(f.Controls.Find("cmbHierName", True)(0), ComboBox).SelectedIndex = 0
                          Button(f, "btnOK").PerformClick()
                      End Sub)
            Assert.True(lSelector.ShowSelector())
            Assert.Equal(1, lResult.Count)
            Assert.Equal("REGIONS", lResult(0).HierName)
            Assert.Equal(SELTLowHighFlag.Value, lResult(0).HierNameFlag)
        End Using
    End Sub

    <Fact>
    Public Sub DropDownSelectorRefusesAnUnknownValue()
        Using New SelectorServer
            Dim lContext As SelContext = SELContextFactory.GetDefaultContext(SELTCaller.AnalyzerFilter, "0COUNTRY")
            Using lForm As New Form, lBox As New SelUICtrlDDBox
                lForm.Controls.Add(lBox)
                lForm.Show()
                lBox.IsEditable = True
                lBox.SelectorContext = lContext
                Dim lText As ComboBox = CType(lBox.Controls.Find("cbxValueHelp", True)(0), ComboBox)
                lText.Text = "DE;XX"
                Assert.Equal(1, lBox.Selections.Count)
                Assert.False(lBox.ShowSelector())
                lText.Text = "DE;FR"
                Assert.Equal(2, lBox.Selections.Count)
                Assert.True(lBox.ShowSelector())
            End Using
        End Using
    End Sub

End Class
