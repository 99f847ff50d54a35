''' <summary>
''' Key figures of a new query made through the designer's commands: a restricted key figure, a formula from the formula
''' editor and a restriction by a variable; the element editor is driven as the user drives it (copy from the left tree,
''' paste into the details, OK).
''' </summary>
<Collection("Designer")>
Public Class KeyFigureTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the class instance after each test, so every test's query is discarded
        ' and its changes do not reach the next test.
        Designer.DiscardQuery()
    End Sub

    <Fact>
    Public Sub NewSelectionRestrictedByACountryHoldsTheKeyFigureAndTheValue()
        Dim lSelection As QDbSelection = NewSelection()

        ' Both predicates go to CopyToDetails in this order: first the Revenue key figure, then
        ' the value DE of Country.
        Edit(lSelection, Function(n) TypeOf n.ModelObject Is QDbKeyFigure AndAlso n.Text = "Revenue",
                         Function(n) TypeOf n.ModelObject Is QDbValue AndAlso CType(n.ModelObject, QDbValue).Name = "DE")

        Assert.Equal("Revenue", CType(lSelection.Keyfigure, QDbKeyFigure).Text.Value)
        ' Only the line of 0COUNTRY is taken, so Single fails only if that characteristic got no
        ' line or more than one.
        Dim lLine As QDbSelectionLine = Assert.Single(lSelection.SelectionLinesSpace.Cast(Of QDbSelectionLine)().Where(Function(l) l.Characteristic.Name.Value = "0COUNTRY"))
        Assert.Equal("DE", Assert.Single(lLine.Ranges.Cast(Of QDbRange)()).Low.Name)
    End Sub

    <Fact>
    Public Sub FormulaEnteredInTheFormulaEditorParsesAndIsHeldByTheFormula()
        Dim lSelection As QDbSelection = NewSelection()
        ' The structure is taken before the formula is added, because the new formula is found
        ' through it.
        Dim lStructure As QDbStructure = CType(lSelection, IQDStructureMember).ParentStructure
        Designer.App().CurrentCommandManager.CalculateContext(lSelection)
        Designer.Execute("NewFormula")
        ' NewFormula, run with the selection as context, puts the formula after it, at index 1 of
        ' the structure.
        Dim lFormula As QDbFormula = CType(lStructure.Using(1), QDbFormula)
        Designer.App().CurrentCommandManager.CalculateContext(lFormula)
        ' The driver waits for the element editor. It then selects the selection in the editor's
        ' left tree, returning False until that node is listed, and inserts it as a token. Last,
        ' it presses the multiply and 2 keys and OK, which gives the formula selection * 2.
        Dim lDriver As New Designer(Designer.Shown("QDfElement"),
                                    Function()
                                        Designer.EditorTree("LeftTree").SelectedNode = Designer.Nodes(Designer.EditorTree("LeftTree").Nodes).FirstOrDefault(Function(n) n.ModelObject Is lSelection)
                                        If Designer.EditorTree("LeftTree").SelectedNode Is Nothing Then Return False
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
    Public Sub FormulaOfOnlyANumberIsAnAssignmentTheQueryCheckCanShow()
        Dim lSelection As QDbSelection = NewSelection()
        Dim lStructure As QDbStructure = CType(lSelection, IQDStructureMember).ParentStructure
        Designer.App().CurrentCommandManager.CalculateContext(lSelection)
        Designer.Execute("NewFormula")
        Dim lFormula As QDbFormula = CType(lStructure.Using(1), QDbFormula)
        Designer.App().CurrentCommandManager.CalculateContext(lFormula)
        ' Only the key 5 is pressed, so the formula has no operand taken from the tree.
        Dim lDriver As New Designer(Designer.Shown("QDfElement"), Designer.Click("oKey5"), Designer.Click("oOK"))
        Designer.Execute("EditElement")
        Assert.True(lDriver.Done, lDriver.ToString())
        ' the background check reads the tokens of the line "= 5"
        Designer.WaitForCheck()

        Dim lLine As QDbFormulaLine = Assert.Single(lFormula.FormulaLines.Cast(Of QDbFormulaLine)())
        ' A lone number becomes a line with the operator = and the number as its first operand.
        Assert.Equal("=", lLine.Operator.Key)
        Assert.Equal("5", lLine.Operand1.Key)
    End Sub

    <Fact>
    Public Sub SelectionRestrictedByAVariableOfTheServerHoldsTheVariable()
        Dim lSelection As QDbSelection = NewSelection()

        Edit(lSelection, Function(n) TypeOf n.ModelObject Is QDbVariable AndAlso CType(n.ModelObject, QDbVariable).Name.Value = "ZCOUNTRY")

        ' The nested Single calls require exactly one selection line and, in it, exactly one
        ' range.
        Dim lRange As QDbRange = Assert.Single(Assert.Single(lSelection.SelectionLinesSpace.Cast(Of QDbSelectionLine)()).Ranges.Cast(Of QDbRange)())
        Assert.True(lRange.LowIsVariable)
        Assert.Equal("ZCOUNTRY", CType(lRange.Low, QDbVariable).Name.Value)
    End Sub

    <Fact>
    Public Sub DigitsMeltedIntoOneValueStillLeadToTheirTokens()
        Designer.NewQuery("ZSALES_C1")
        Dim lTokens As New QDcFormulaToken("Digits")
        For Each lDigit As String In {"1", "2"}
            ' Each digit becomes its own constant token, 1 and then 2, and an opening bracket
            ' follows, giving three tokens as input.
            lTokens.Add(New QDbFormulaToken(CType(QDgGlobal.CreateValue(dramevel.bi.et.selector.api.QDeLowHighFlag.Constant, lDigit, QDmMetaBase.MetaFormula), IQDDisplayable)))
        Next
        lTokens.Add(New QDbFormulaTokenBracketOpen())

        ' MeltTokens joins the two adjacent digits into one entry whose Tokens keep the original
        ' tokens and leaves the bracket as it is, so the bracket moves from index 2 to index 1.
        Dim lMelted As QDcFormulaToken = QDbFormulaToken.MeltTokens(lTokens)
        ' the formula editor marks a wrong value at its first digit and any other token as it is in the formula
        Assert.Same(lTokens(0), lMelted(0).Tokens(0))
        Assert.Same(lTokens(2), lMelted(1))
    End Sub

    ''' <summary>A new query on ZSALES_C1 with a structure in the columns holding one new selection.</summary>
    Private Shared Function NewSelection() As QDbSelection
        Designer.NewQuery("ZSALES_C1")
        Dim lSheet As QDbSheet = Designer.App().Query.Sheet
        ' The columns are made the context so NewStructure adds the structure there; then the
        ' structure column becomes the context for NewSelection.
        Designer.App().CurrentCommandManager.CalculateContext(lSheet.Columns)
        Designer.Execute("NewStructure")
        Designer.App().CurrentCommandManager.CalculateContext(lSheet.StructureColumn)
        Designer.Execute("NewSelection")
        ' The new selection is the structure's first and only member, so Using(0) returns it.
        Return CType(lSheet.StructureColumn.Using(0), QDbSelection)
    End Function

    ''' <summary>Opens the selection's editor, copies each node of the InfoProvider tree (Country's folders expanded) to the details, OK.</summary>
    Private Shared Sub Edit(ByVal iSelection As QDbSelection, ByVal ParamArray iNodes() As Func(Of QDbViewNode, Boolean))
        ' The selection is made the context because EditElement opens the editor on what the
        ' context holds.
        Designer.App().CurrentCommandManager.CalculateContext(iSelection)
        Dim lDriver As New Designer(Designer.Shown("QDfElement"), Designer.CopyToDetails(iNodes), Designer.Click("oOK"))
        Designer.Execute("EditElement")
        Assert.True(lDriver.Done, lDriver.ToString())
    End Sub
End Class
