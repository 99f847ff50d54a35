' A dialog for composing a local formula over the members of one BExDimension. Calculator buttons
' and two tree views insert text into tbxText through the clipboard. Every text change tokenizes
' and parses that text, turns the parse tree into a BExTerm, colours the text red or black and
' sets the OK button. On OK the same parse runs again, pStructure.Members.CheckLocalFormula
' validates the result, and on success SubmitDialog is passed to BExThreads.Process to add the
' formula. pGuid, pText and pBExTerm carry the result from Init and btnOkay_Click to SubmitDialog,
' and pFormulaCorrect carries the check result to EnableDisableButton.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.BExMembers
Imports dramevel.bi.et.bexselectordialog
Imports dramevel.bi.et.BExCommon.FormulaParser
Imports dramevel.bi.et.analyzer.FormulaParser
Imports dramevel.bi.et.bexcommon.BExCollections
Imports dramevel.bi.et.technical.BExOlapContext
Imports dramevel.bi.et.bexcommunication

Partial Friend NotInheritable Class BExHWindLocalFormula
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Structure whose members a formula may reference; it is set once in Init and used for the
    ''' member tree, member lookup, validation and submission.
    ''' </summary>
    Private pStructure As BExDimension
    ''' <summary>
    ''' Last successfully built term; CheckFrontendFormula overwrites it on text changes and
    ''' btnOkay_Click rebuilds it right before submitting.
    ''' </summary>
    Private pBExTerm As BExTerm
    Private pText As String
    ''' <summary>
    ''' ElementUID of the local formula being edited; it stays Nothing for a new formula until
    ''' SubmitDialog assigns one.
    ''' </summary>
    Private pGuid As String

    ''' <summary>
    ''' Result of the last CheckFrontendFormula run; EnableDisableButton reads it to decide whether
    ''' OK is enabled.
    ''' </summary>
    Private pFormulaCorrect As Boolean

    ''' <summary>
    ''' When iMember is a local formula, the dialog opens prefilled for editing it; otherwise it
    ''' starts empty.
    ''' </summary>
    Public Sub New(ByVal iStructure As BExDimension, Optional ByVal iMember As BExMember = Nothing)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Init(iStructure, iMember)
    End Sub

    ''' <summary>
    ''' Each calculator key puts one character on the clipboard and pastes it, so the character
    ''' lands at the caret and replaces any selection; the user's clipboard content is overwritten.
    ''' Button1–3 give 7, 8, 9, Button5–7 give 4, 5, 6, Button12/11/10 give 1, 2, 3, and the others
    ''' give operators, brackets, 0 or the decimal point.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Clipboard.SetDataObject("7")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Clipboard.SetDataObject("8")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Clipboard.SetDataObject("9")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Clipboard.SetDataObject("-")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Clipboard.SetDataObject("4")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Clipboard.SetDataObject("5")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Clipboard.SetDataObject("6")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Clipboard.SetDataObject("+")
        System.Threading.Thread.Sleep(10)
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Clipboard.SetDataObject("1")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Clipboard.SetDataObject("2")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Clipboard.SetDataObject("3")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Clipboard.SetDataObject("*")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Clipboard.SetDataObject("/")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Clipboard.SetDataObject("0")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Clipboard.SetDataObject("(")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Clipboard.SetDataObject(")")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Clipboard.SetDataObject(".")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        Clipboard.SetDataObject("^")
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
    End Sub

    ' Methode beendet den Dialog.
    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        ' Same tokenize-and-parse sequence as CheckFrontendFormula, repeated here so the submitted
        ' term matches the current text.
        Dim lParser As Parser = New syntax
        Dim lTokens As New tokens
        Dim lTokenList As New ArrayList
        Dim lSymbol As SYMBOL
        Dim lToken As SYMBOL

        ' A missing description stops the submit before any parsing; EnableDisableButton normally
        ' keeps OK disabled in that case.
        If tbxName.Text = "" Then
            MsgBox(BExAddInTexts.PleaseEnterADescription, MsgBoxStyle.Exclamation, BExAddInTexts.BusinessExplorer)
            Exit Sub
        End If

        ' Both exception types count as a syntax error, and the dialog stays open for correction.
        Try
            lTokens.Start(tbxText.Text)

            For Each lToken In lTokens
                lTokenList.Add(lToken)
            Next

            lSymbol = lParser.Parse(lTokenList)
        Catch ex As ToolsStopException
            MsgBox(BExAddInTexts.SyntaxErrorInFormula, MsgBoxStyle.Critical, BExAddInTexts.BusinessExplorer)
            Exit Sub
        Catch ex As NullReferenceException
            MsgBox(BExAddInTexts.SyntaxErrorInFormula, MsgBoxStyle.Critical, BExAddInTexts.BusinessExplorer)
            Exit Sub
        End Try

        Try
            Try
                ' InvalidFormula means the tree has an unhandled shape, an unknown function name
                ' or a member name not found in the structure.
                pBExTerm = BuildTerm(lSymbol)
            Catch ex As InvalidFormula
                MsgBox(BExAddInTexts.SyntaxErrorInFormula, MsgBoxStyle.Critical, BExAddInTexts.BusinessExplorer)
                Exit Sub
            End Try

            ' The name is captured here because SubmitDialog reads pText, not the text box.
            pText = tbxName.Text

            Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' For a new formula pGuid is still Nothing at this point. On failure the application's
            ' messages are shown in a popup and the dialog stays open.
            If Not pStructure.Members.CheckLocalFormula(pGuid, tbxName.Text, pBExTerm) Then
                Cursor = System.Windows.Forms.Cursors.Default
                Dim lBExErrorPopup As New BExMessagePopup(pStructure.Request.DataProvider.Application.Messages)
                lBExErrorPopup.ShowDialog()
                lBExErrorPopup.Dispose()
                Exit Sub
            End If

            Cursor = System.Windows.Forms.Cursors.Default
            ' The dialog result ends the dialog; SubmitDialog runs through BExThreads.Process.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            BExThreads.Process(New BExThreads.SubmitDialogue(AddressOf SubmitDialog))
        Catch lEx As Exception
            ' Any other exception raised while building, checking or dispatching is passed to
            ' BExXMessage instead of escaping the click handler.
            BExXMessage.RaiseXMessage(lEx)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches on the node's type. Nothing matches no TypeOf test, so a failed parse that leaves
    ''' the symbol Nothing ends in InvalidFormula here.
    ''' </summary>
    Private Function BuildTerm(ByVal iNode As SYMBOL) As BExTerm
        If TypeOf iNode Is FORMULA Then
            Return BuildTermFromFormula(CType(iNode, FORMULA))
        ElseIf TypeOf iNode Is NUMBER Then
            Return BuildTermFromNumber(CType(iNode, NUMBER))
        ElseIf TypeOf iNode Is MEMBER Then
            Return BuildTermFromMember(CType(iNode, MEMBER))
        Else
            Throw New InvalidFormula
        End If
    End Function

    ''' <summary>
    ''' Handles four child layouts, tested in this order: one child (a wrapped symbol), an opening
    ''' bracket first (the formula is kids(1)), four children (function, bracket, formula, bracket),
    ''' and otherwise operand, operator, operand. For example, 2*(3+4) takes the binary branch with
    ''' TIMES, the right operand takes the bracket branch and then PLUS, giving 2 Mulitply (3 Add
    ''' 4).
    ''' </summary>
    Private Function BuildTermFromFormula(ByVal iNode As FORMULA) As BExTerm
        If iNode.kids.Count = 1 Then
            Return BuildTerm(CType(iNode.kids(0), SYMBOL))
        ElseIf TypeOf iNode.kids(0) Is OPENING_BRACKET Then
            Return BuildTerm(CType(iNode.kids(1), SYMBOL))
        ElseIf iNode.kids.Count = 4 Then
            Return BuildTermFromFunction(CType(iNode.kids(0), [FUNCTION]), CType(iNode.kids(2), FORMULA))
        Else
            ' Binary operands are cast to FORMULA and converted directly; the operator token at
            ' kids(1) selects the BExTerm operation.
            Dim lTerm1 As BExTerm = BuildTermFromFormula(CType(iNode.kids(0), FORMULA))
            Dim lTerm2 As BExTerm = BuildTermFromFormula(CType(iNode.kids(2), FORMULA))

            If TypeOf iNode.kids(1) Is PLUS Then
                Return lTerm1.Add(lTerm2)
            ElseIf TypeOf iNode.kids(1) Is MINUS Then
                Return lTerm1.Substract(lTerm2)
            ElseIf TypeOf iNode.kids(1) Is TIMES Then
                Return lTerm1.Mulitply(lTerm2)
            ElseIf TypeOf iNode.kids(1) Is BY Then
                Return lTerm1.Divide(lTerm2)
            ElseIf TypeOf iNode.kids(1) Is POWER Then
                Return lTerm1.Power(lTerm2)
            Else
                Throw New InvalidFormula
            End If
        End If
    End Function

    ''' <summary>
    ''' The argument is built first and the function is then applied to it. The five names accepted
    ''' here match those listed in InitFunctionTree, so adding a function means changing both
    ''' places; any other name throws InvalidFormula.
    ''' </summary>
    Private Function BuildTermFromFunction(ByVal iNode As [FUNCTION], ByVal iFormula As FORMULA) As BExTerm
        Dim lTerm As BExTerm
        Dim lFunctionName As String = iNode.yytext

        If lFunctionName = "EXP" Then
            lTerm = BuildTerm(iFormula)
            Return lTerm.Exp()
        ElseIf lFunctionName = "LOG" Then
            lTerm = BuildTerm(iFormula)
            Return lTerm.LOG()
        ElseIf lFunctionName = "LOG10" Then
            lTerm = BuildTerm(iFormula)
            Return lTerm.LOG10()
        ElseIf lFunctionName = "NODIM" Then
            lTerm = BuildTerm(iFormula)
            Return lTerm.NODIM()
        ElseIf lFunctionName = "SQRT" Then
            lTerm = BuildTerm(iFormula)
            Return lTerm.SQRT()
        End If

        Throw New InvalidFormula
    End Function

    Private Function BuildTermFromNumber(ByVal iNode As NUMBER) As BExTerm
        ' The invariant culture keeps "." as the decimal separator whatever the user's locale, so
        ' "1.5" becomes 1.5, matching the decimal-point key.
        Dim lTerm As New BExTerm(Double.Parse(iNode.yytext, System.Globalization.CultureInfo.InvariantCulture))
        Return lTerm
    End Function

    ''' <summary>
    ''' The token text includes its enclosing quotes, which trvMembers_AfterSelect inserts.
    ''' Substring(1, Length - 2) strips them, so 'Sales' becomes Sales. The first member with equal
    ''' Text wins, and local formulas are searched as well.
    ''' </summary>
    Private Function BuildTermFromMember(ByVal iNode As MEMBER) As BExTerm
        Dim lMember As BExMember

        For Each lMember In pStructure.Members
            If lMember.Text = iNode.yytext.Substring(1, iNode.yytext.Length - 2) Then
                Return New BExTerm(lMember)
            End If
        Next

        Throw New InvalidFormula
    End Function

    '/// <summary>
    '/// Die Methode "initialisiert" die Komponente.
    '/// </summary>
    Private Sub Init(ByVal iStructure As BExDimension, ByVal iMember As BExMember)
        Dim lSubNode As TreeNode
        Dim lNode As TreeNode
        Dim lSubNodeList As New ArrayList
        Dim lMember As BExMember

        ' The structure must be stored before anything else here, because CheckFrontendFormula
        ' resolves members through it.
        pStructure = iStructure

        ' Only a member of local-formula type is edited; any other member is ignored, leaving the
        ' fields empty and pGuid unset.
        If Not iMember Is Nothing _
        AndAlso iMember.Type = BExMember.BExMemberType.BExLocalFormula Then
            pGuid = iMember.ElementUID
            tbxName.Text = iMember.Text
            tbxText.Text = iMember.FormulaString
        End If

        ' Local formulas are left out of the picker tree, and each node's Tag holds its member for
        ' insertion.
        For Each lMember In pStructure.Members
            If Not lMember.Type = BExMember.BExMemberType.BExLocalFormula Then
                lSubNode = New TreeNode(lMember.Text)
                lSubNode.Tag = lMember
                lSubNodeList.Add(lSubNode)
            End If
        Next

        ' All members hang under one root named after the structure; the root's Tag is Nothing,
        ' which trvMembers_AfterSelect handles by pasting an empty string.
        lNode = New TreeNode(pStructure.Text, CType(lSubNodeList.ToArray(GetType(TreeNode)), TreeNode()))

        trvMembers.Nodes.Add(lNode)

        ' Runs after the text is prefilled so that an edited formula is coloured and the OK state
        ' is set from the start.
        InitFunctionTree()
        CheckFrontendFormula()
        EnableDisableButton()
    End Sub

    Private Sub InitFunctionTree()
        Dim lSubNode As TreeNode
        ' The bound 4 gives five elements, indices 0 to 4.
        Dim lSubNodeArray(4) As TreeNode

        lSubNodeArray(0) = New TreeNode("EXP")
        lSubNodeArray(1) = New TreeNode("LOG")
        lSubNodeArray(2) = New TreeNode("LOG10")
        lSubNodeArray(3) = New TreeNode("NODIM")
        lSubNodeArray(4) = New TreeNode("SQRT")

        ' The root groups the functions; trvFunctions_AfterSelect inserts nothing for it because
        ' it has no parent.
        lSubNode = New TreeNode(BExAddInTexts.FunctionName, lSubNodeArray)
        trvFunctions.Nodes.Add(lSubNode)
    End Sub

    ''' <summary>
    ''' Runs through BExThreads.Process after OK. Nothing compares equal to "" in VB, so a new
    ''' formula gets an id from BExGUID.GetGuid25, while an edited one keeps its ElementUID.
    ''' </summary>
    Private Sub SubmitDialog()
        If pGuid = "" Then
            pGuid = bi.et.common.BExGUID.GetGuid25
        End If
        pStructure.Members.AddLocalFormula(pGuid, pText, pBExTerm)
    End Sub

    Private Sub tbxName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxName.TextChanged
        EnableDisableButton()
    End Sub

    ''' <summary>
    ''' Inserts the member name in single quotes, the form BuildTermFromMember expects. Clearing the
    ''' selection afterwards lets the same member be picked again.
    ''' </summary>
    Private Sub trvMembers_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvMembers.AfterSelect
        Dim lMember As BExMember = CType(trvMembers.SelectedNode.Tag, BExMember)

        If lMember Is Nothing Then
            Clipboard.SetDataObject("")
        Else
            Clipboard.SetDataObject("'" + lMember.Text + "'")
        End If
        System.Threading.Thread.Sleep(10)
        tbxText.Paste()
        trvMembers.SelectedNode = Nothing
    End Sub

    Private Sub trvFunctions_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvFunctions.AfterSelect
        If trvFunctions.SelectedNode Is Nothing Then
            Exit Sub
        End If

        ' Pastes for example SQRT(), which leaves the caret after the closing bracket, so the
        ' argument has to be typed inside it.
        If Not trvFunctions.SelectedNode.Parent Is Nothing Then
            Clipboard.SetDataObject(trvFunctions.SelectedNode.Text + "()")
            System.Threading.Thread.Sleep(10)
            tbxText.Paste()
            trvFunctions.SelectedNode = Nothing
        End If
    End Sub

    Private Sub tbxText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbxText.TextChanged
        CheckFrontendFormula()
    End Sub

    ''' <summary>
    ''' An empty text is marked incorrect without parsing. When parsing fails, lSymbol stays Nothing
    ''' and BuildTerm then throws InvalidFormula, which keeps the flag False.
    ''' </summary>
    Private Sub CheckFrontendFormula()
        Dim lParser As Parser = New syntax
        Dim lTokens As New tokens
        Dim lTokenList As New ArrayList
        Dim lSymbol As SYMBOL
        Dim lToken As SYMBOL
        Dim lFont As Font

        ' A new font is made on each call; it is disposed when the label already has the same
        ' name, size and style, and otherwise it is given to the label.
        lFont = New Font("Microsoft Sans Serif", CSng(8), FontStyle.Regular)
        pFormulaCorrect = True

        If tbxText.Text = "" Then
            pFormulaCorrect = False
            EnableDisableButton()
        Else
            Try
                lTokens.Start(tbxText.Text)

                For Each lToken In lTokens
                    lTokenList.Add(lToken)
                Next

                lSymbol = lParser.Parse(lTokenList)
            Catch ex As ToolsStopException
                pFormulaCorrect = False
            Catch ex2 As NullReferenceException
                pFormulaCorrect = False
            End Try

            Try
                pBExTerm = BuildTerm(lSymbol)
            Catch ex As InvalidFormula
                pFormulaCorrect = False
            End Try
        End If

        If pFormulaCorrect Then
            tbxText.ForeColor = Color.Black
        Else
            tbxText.ForeColor = Color.Red
        End If

        If lblText.Font.Name = lFont.Name AndAlso lblText.Font.Size = lFont.Size AndAlso lblText.Font.Style = lFont.Style Then
            lFont.Dispose()
        Else
            lblText.Font = lFont
        End If
        ' In the empty-text branch this is the second call, with the same result.
        EnableDisableButton()
    End Sub

    Private Sub EnableDisableButton()
        ' OK needs a description, a formula that passed the last check, and non-empty formula
        ' text.
        If tbxName.Text <> "" And pFormulaCorrect Then
            If tbxText.Text = "" Then
                btnOkay.Enabled = False
            Else
                btnOkay.Enabled = True
            End If
        Else
            btnOkay.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Signals internally that a parse tree cannot become a BExTerm; btnOkay_Click and
    ''' CheckFrontendFormula catch it.
    ''' </summary>
    Friend Class InvalidFormula
        Inherits Exception
    End Class
End Class
