''' <summary>
''' Reusable key figures made with the designer's commands on the key figures of the InfoProvider view: the new key figure's
''' editor is driven as the user drives it, the key figure saved from the editor under a name, OK; the server then holds it.
''' </summary>
<Collection("Designer")>
Public Class ReusableKeyFigureTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Designer.DiscardQuery()
    End Sub

    <Fact>
    Public Sub NewCalculatedKeyFigureHoldsTheFormulaEnteredInItsEditorAndIsStoredOnTheServer()
        Dim lCkf As QDbCalculatedKeyfigure = CType(NewKeyFigure("NewCalculated", "ZQD_NEWCKF",
                                    Function()
                                        Designer.EditorTree("LeftTree").SelectedNode = Designer.Nodes(Designer.EditorTree("LeftTree").Nodes).FirstOrDefault(Function(n) TypeOf n.ModelObject Is QDbKeyFigure AndAlso n.Text = "Revenue")
                                        If Designer.EditorTree("LeftTree").SelectedNode Is Nothing Then Return False
                                        Designer.Execute("InsertToken")
                                        Return True
                                    End Function, Designer.Click("oKeyMultiply"), Designer.Click("oKey2")), QDbCalculatedKeyfigure)

        Assert.True(lCkf.IsCorrect)
        Dim lLine As QDbFormulaLine = Assert.Single(lCkf.FormulaLines.Cast(Of QDbFormulaLine)())
        Assert.Equal("Revenue", CType(lLine.Operand1, QDbKeyFigure).Text.Value)
        Assert.Equal("*", lLine.Operator.Key)
    End Sub

    <Fact>
    Public Sub NewRestrictedKeyFigureHoldsTheKeyFigureAndValuePastedInItsEditorAndIsStoredOnTheServer()
        Dim lRkf As QDbRestrictedKeyfigure = CType(NewKeyFigure("NewRestricted", "ZQD_NEWRKF",
                                    Designer.CopyToDetails(Function(n) TypeOf n.ModelObject Is QDbKeyFigure AndAlso n.Text = "Revenue",
                                                           Function(n) TypeOf n.ModelObject Is QDbValue AndAlso CType(n.ModelObject, QDbValue).Name = "DE")), QDbRestrictedKeyfigure)

        Assert.Equal("Revenue", CType(lRkf.Keyfigure, QDbKeyFigure).Text.Value)
        Dim lLine As QDbSelectionLine = Assert.Single(lRkf.SelectionLinesSpace.Cast(Of QDbSelectionLine)().Where(Function(l) l.Characteristic.Name.Value = "0COUNTRY"))
        Assert.Equal("DE", Assert.Single(lLine.Ranges.Cast(Of QDbRange)()).Low.Name)
    End Sub

    <Fact>
    Public Sub SettingsPickedInOneGroupOfChangesInTheEditorAreAllKept()
        Dim lCkf As QDbElement = NewKeyFigure("NewCalculated", "ZQD_GROUPCKF", Group(True), ConditionTests.Pick("oAggregationException", "MAX"), ConditionTests.Pick("oDecimalPlaces", "2"), Group(False))
        Assert.Equal("MAX", lCkf.AggregationException.Value)
        Assert.Equal("2", lCkf.DecimalPlaces.Value)
    End Sub

    ''' <summary>Step: begins (or ends) a group of changes on the open editor; each pick inside it is a group of its own.</summary>
    Private Shared Function Group(ByVal iBegin As Boolean) As Func(Of Boolean)
        Return Function()
                   If iBegin Then CType(Designer.TopForm(), IQDPropPageContainer).BeginInitCommand() Else CType(Designer.TopForm(), IQDPropPageContainer).EndInitCommand()
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' New query on ZSALES_C1, the command on a key figure of the InfoProvider view, the new key figure's editor driven by
    ''' the steps, saved from the editor as iName, OK; asserts the server holds iName on ZSALES_C1. Returns the key figure.
    ''' </summary>
    Private Shared Function NewKeyFigure(ByVal iCommand As String, ByVal iName As String, ByVal ParamArray iSteps() As Func(Of Boolean)) As QDbElement
        Designer.NewQuery("ZSALES_C1")
        Designer.WaitForCheck()
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Designer.SelectNode(Designer.Nodes(lTree.Root).First(Function(n) TypeOf n.ModelObject Is QDbKeyFigure))
        Designer.Execute(iCommand)
        Dim lNew As QDbElement = Assert.Single(Designer.App().InfoProvider.CalculatedKeyfigures.Cast(Of QDbElement)().Concat(Designer.App().InfoProvider.RestrictedKeyfigures.Cast(Of QDbElement)()).Where(Function(e) e.IsNew))
        Designer.App().CurrentCommandManager.CalculateContext(lNew)
        Dim lDriver As New Designer({Designer.Shown("QDfElement")}.Concat(iSteps).Concat({
                                    Function()
                                        Designer.App().MainWindow.BeginInvoke(New MethodInvoker(Sub() Designer.Execute("SaveElement")))
                                        Return True
                                    End Function,
                                    Designer.Shown("QDfSave"), Designer.TypeText("oTextBoxName", iName), Designer.TypeText("oTextBoxText", iName),
                                    Designer.Click("oButtonOk"), Designer.Shown("QDfElement"), Designer.Click("oOK")}).ToArray())
        Designer.Execute("EditElement")
        Assert.True(lDriver.Done, lDriver.ToString())

        Dim lId As String = Nothing, lUid As String = Nothing, lNotFound As Boolean = True, lDefTp As String = Nothing, lCube As String = Nothing, lText As String = Nothing, lSubrc As Integer
        CommunicationFactory.RZX0.rszxComponentExist(iName, "", True, False, False, lId, lUid, lNotFound, lDefTp, lCube, lText, lSubrc)
        Assert.False(lNotFound)
        Assert.Equal("ZSALES_C1", lCube)
        Return lNew
    End Function
End Class
