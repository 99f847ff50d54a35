''' <summary>
''' A new variable made in the designer: New Variable on Country's variables in the InfoProvider view, its editor opened,
''' saved from the editor under a name, OK; the server then hands it out with Country's variables, as restricting loads them.
''' </summary>
<Collection("Designer")>
Public Class VariableTests

    <Fact>
    Public Sub NewVariableSavedFromItsEditorIsLoadedFromTheServerWithTheCharacteristicsVariables()
        Designer.NewQuery("ZSALES_C1")
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Dim lCountry As QDbViewNode = Designer.Nodes(lTree.Root).First(Function(n) n.Text = "Country")
        Dim lFolder As QDbViewNode = Designer.Nodes(lCountry).First(Function(n) n.Text = "Variables")
        Designer.Expand(lFolder, Function(n) TypeOf n.ModelObject Is QDbVariable)
        Designer.SelectNode(lFolder)
        Designer.Execute("NewVariable")
        Dim lNew As QDbViewNode = Designer.Nodes(lCountry).First(Function(n) n.Text = "New Variable")
        ' Its reference is Country by default, as its editor shows it: no error 18 for it.
        Assert.True(CType(lNew.ModelObject, QDbVariable).CheckReferenceCharacteristic())
        Designer.SelectNode(lNew)

        Dim lDriver As New Designer(Designer.Shown("QDfEditVariable"),
                                    Function()
                                        Designer.App().MainWindow.BeginInvoke(New MethodInvoker(Sub() Designer.Execute("SaveElement")))
                                        Return True
                                    End Function,
                                    Designer.Shown("QDfSave"), Designer.TypeText("oTextBoxName", "ZQD_NEWVAR"), Designer.TypeText("oTextBoxText", "Country of the designer"),
                                    Designer.Click("oButtonOk"), Designer.Shown("QDfEditVariable"), Designer.Click("oOK"))
        Designer.Execute("EditElement")
        Assert.True(lDriver.Done, lDriver.ToString())

        Dim lLoaded As QDbVariable = QDbVariable.Load(CType(lCountry.ModelObject, QDbCharacteristic), "1").Cast(Of QDbVariable)().Single(Function(v) v.Name.Value = "ZQD_NEWVAR")
        Assert.Equal("Country of the designer", lLoaded.Text.Value)
    End Sub
End Class
