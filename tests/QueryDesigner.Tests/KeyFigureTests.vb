''' <summary>
''' Key figures of a new query made through the designer's commands: a restricted key figure, a formula from the formula
''' editor and a restriction by a variable; the element editor is driven as the user drives it (copy from the left tree,
''' paste into the details, OK).
''' </summary>
<Collection("Designer")>
Public Class KeyFigureTests
    Implements IDisposable

    ''' <summary>Leaves a new query behind, the changed one dropped (No to saving it).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim lDriver As New Designer(Designer.Shown("QDfMessageBox"),
                                    Function()
                                        Dim lNo As Button = Designer.TopForm().Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.No)
                                        If lNo Is Nothing Then Return False
                                        lNo.BeginInvoke(New MethodInvoker(AddressOf lNo.PerformClick))
                                        Return True
                                    End Function)
        Designer.NewQuery("ZSALES_C1")
    End Sub

    <Fact>
    Public Sub NewSelectionRestrictedByACountryHoldsTheKeyFigureAndTheValue()
        Dim lSelection As QDbSelection = NewSelection()

        Edit(lSelection, Function(n) TypeOf n.ModelObject Is QDbKeyFigure AndAlso n.Text = "Revenue",
                         Function(n) TypeOf n.ModelObject Is QDbValue AndAlso CType(n.ModelObject, QDbValue).Name = "DE")

        Assert.Equal("Revenue", CType(lSelection.Keyfigure, QDbKeyFigure).Text.Value)
        Dim lLine As QDbSelectionLine = Assert.Single(lSelection.SelectionLinesSpace.Cast(Of QDbSelectionLine)().Where(Function(l) l.Characteristic.Name.Value = "0COUNTRY"))
        Assert.Equal("DE", Assert.Single(lLine.Ranges.Cast(Of QDbRange)()).Low.Name)
    End Sub

    <Fact>
    Public Sub FormulaEnteredInTheFormulaEditorParsesAndIsHeldByTheFormula()
        Dim lSelection As QDbSelection = NewSelection()
        Dim lStructure As QDbStructure = CType(lSelection, IQDStructureMember).ParentStructure
        Designer.App().CurrentCommandManager.CalculateContext(lSelection)
        Designer.Execute("NewFormula")
        Dim lFormula As QDbFormula = CType(lStructure.Using(1), QDbFormula)
        Designer.App().CurrentCommandManager.CalculateContext(lFormula)
        Dim lDriver As New Designer(Designer.Shown("QDfElement"),
                                    Function()
                                        Tree("LeftTree").SelectedNode = Nodes(Tree("LeftTree").Nodes).FirstOrDefault(Function(n) n.ModelObject Is lSelection)
                                        If Tree("LeftTree").SelectedNode Is Nothing Then Return False
                                        Designer.Execute("InsertToken")
                                        Return True
                                    End Function, Designer.Click("oKeyMultiply"), Designer.Click("oKey2"), Designer.Click("oOK"))
        Designer.Execute("EditElement")
        Assert.True(lDriver.Done, lDriver.ToString())

        Assert.True(lFormula.IsCorrect)
        Dim lLine As QDbFormulaLine = Assert.Single(lFormula.FormulaLines.Cast(Of QDbFormulaLine)())
        Assert.Same(lSelection, lLine.Operand1)
        Assert.Equal("*", lLine.Operator.Key)
    End Sub

    <Fact>
    Public Sub SelectionRestrictedByAVariableOfTheServerHoldsTheVariable()
        Dim lSelection As QDbSelection = NewSelection()

        Edit(lSelection, Function(n) TypeOf n.ModelObject Is QDbVariable AndAlso CType(n.ModelObject, QDbVariable).Name.Value = "ZCOUNTRY")

        Dim lRange As QDbRange = Assert.Single(Assert.Single(lSelection.SelectionLinesSpace.Cast(Of QDbSelectionLine)()).Ranges.Cast(Of QDbRange)())
        Assert.True(lRange.LowIsVariable)
        Assert.Equal("ZCOUNTRY", CType(lRange.Low, QDbVariable).Name.Value)
    End Sub

    ''' <summary>A new query on ZSALES_C1 with a structure in the columns holding one new selection.</summary>
    Private Shared Function NewSelection() As QDbSelection
        Designer.NewQuery("ZSALES_C1")
        Dim lSheet As QDbSheet = Designer.App().Query.Sheet
        Designer.App().CurrentCommandManager.CalculateContext(lSheet.Columns)
        Designer.Execute("NewStructure")
        Designer.App().CurrentCommandManager.CalculateContext(lSheet.StructureColumn)
        Designer.Execute("NewSelection")
        Return CType(lSheet.StructureColumn.Using(0), QDbSelection)
    End Function

    ''' <summary>Opens the selection's editor, copies each node of the InfoProvider tree (Country's folders expanded) to the details, OK.</summary>
    Private Shared Sub Edit(ByVal iSelection As QDbSelection, ByVal ParamArray iNodes() As Func(Of QDbViewNode, Boolean))
        Designer.App().CurrentCommandManager.CalculateContext(iSelection)
        Dim lDriver As New Designer(Designer.Shown("QDfElement"),
                                    Function()
                                        For Each lFolder As QDbViewNode In Nodes(Tree("LeftTree").Nodes).Where(Function(n) TypeOf n.Parent Is QDbViewNode AndAlso CType(n.Parent, QDbViewNode).Text = "Country").ToList()
                                            lFolder.Expanded = True
                                        Next
                                        Dim lPicked As List(Of QDbViewNode) = iNodes.Select(Function(p) Nodes(Tree("LeftTree").Nodes).FirstOrDefault(p)).ToList()
                                        If lPicked.Contains(Nothing) Then Return False
                                        For Each lNode As QDbViewNode In lPicked
                                            Tree("LeftTree").SelectedNode = lNode
                                            Designer.Execute("Copy")
                                            Tree("RightTree").SelectedNode = Tree("RightTree").Root
                                            Designer.Execute("Paste")
                                        Next
                                        Return True
                                    End Function, Designer.Click("oOK"))
        Designer.Execute("EditElement")
        Assert.True(lDriver.Done, lDriver.ToString())
    End Sub

    Private Shared Function Tree(ByVal iName As String) As QDuHeaderTree
        Return CType(Designer.Find("QDfElement").Controls.Find(iName, True)(0), QDuHeaderTree)
    End Function

    Private Shared Function Nodes(ByVal iNodes As Syncfusion.Windows.Forms.Tools.TreeNodeAdvCollection) As IEnumerable(Of QDbViewNode)
        Return iNodes.Cast(Of Object)().OfType(Of QDbViewNode)().SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function
End Class
