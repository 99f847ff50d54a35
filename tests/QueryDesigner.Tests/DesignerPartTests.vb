''' <summary>
''' The designer's message box, the task pane's details and a variable's replacement source, each used as the designer
''' uses them.
''' </summary>
<Collection("Designer")>
Public Class DesignerPartTests

    <Fact>
    Public Sub MessageBoxWithOneButtonAndTheSecondAsDefaultIsShown()
        ' App() logs on and shows the main window before the box is opened from the test.
        Designer.App()
        Dim lDriver As New Designer(Designer.Shown("QDfMessageBox"),
                                    Function()
                                        ' Only a visible button returning OK counts. Returning
                                        ' False lets the driver retry until the box has built its
                                        ' buttons.
                                        Dim lOk As Button = Designer.TopForm().Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.OK AndAlso b.Visible)
                                        If lOk Is Nothing Then Return False
                                        lOk.BeginInvoke(New MethodInvoker(AddressOf lOk.PerformClick))
                                        Return True
                                    End Function)
        ' Button2 is named as default although the box has only one button; the call must still
        ' open the box and return OK.
        Dim lResult As DialogResult = QDgGlobal.MessageBox("Saved", "Save", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.Equal(DialogResult.OK, lResult)
    End Sub

    <Fact>
    Public Sub VariableSwitchedFromVariableToQueryDropsTheReferenceToTheVariable()
        Designer.App()
        Dim lVariable As New QDbVariable()
        lVariable.ProcessingType.Value = "1"
        lVariable.VariableType.Value = "1"
        ' The variable first takes its replacement from another variable, with a reference action
        ' and a reference UID.
        lVariable.ReplaceObject.Value = "V"
        lVariable.ReferenceAction = "01"
        lVariable.ReferenceUID = "ZQD_SOURCE"

        ' Switching the replacement source to the query must clear ReferenceUID, as the second
        ' assertion checks.
        lVariable.ReplaceObject.Value = "Q"

        Assert.Equal("Q", lVariable.ReplaceObject.Value)
        Assert.Equal("", lVariable.ReferenceUID)
    End Sub

    <Fact>
    Public Sub DetailsOfTheSelectedElementAreTheTaskBarsDetails()
        Designer.NewQuery("ZSALES_C1")
        Designer.WaitForCheck()
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        ' The first key figure found anywhere in the InfoProvider tree, at any depth.
        Dim lNode As QDbViewNode = Designer.Nodes(lTree.Root).First(Function(n) TypeOf n.ModelObject Is QDbKeyFigure)
        Designer.SelectNode(lNode)
        ' Selecting can start the background check, so the test waits before reading the task
        ' pane.
        Designer.WaitForCheck()
        Dim lDetails As String = lNode.ModelObject.Description(QDeDescriptionType.TaskBarDetails)
        Assert.NotEqual("", lDetails)
        ' The first entry of the task pane's details list must equal the element's TaskBarDetails
        ' description.
        Assert.Equal(lDetails, Designer.App().MainWindow.oTaskBar.oTasksDetails.Items(0).Text)
    End Sub
End Class
