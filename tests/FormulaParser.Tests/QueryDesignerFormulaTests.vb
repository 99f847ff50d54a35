''' <summary>The formula editor's path: tokens made as QDbFormula.ToParseTokens makes them, then syntax.Parse.</summary>
Public Class QueryDesignerFormulaTests

    ' Each item is "TYPE text"; the TokenSource of each token is its index in the list.
    Private Shared Function Tokens(ByVal ParamArray iItems() As String) As ArrayList
        ' One lexer instance is shared by every token built here, since each token constructor
        ' takes one.
        Dim lLexer As Lexer = New Q.tokens()
        Dim lResult As New ArrayList
        For lIndex As Integer = 0 To iItems.Length - 1
            ' The first word picks the token class and the last word becomes the text, so "2 +" is
            ' a priority-2 operator with text "+", while a one-word item such as "A" or "(" is
            ' both type and text and "A" falls to OPERAND.
            Dim lParts() As String = iItems(lIndex).Split(" "c)
            Dim lToken As TOKEN
            Select Case lParts(0)
                Case "(" : lToken = New Q.OPENING_BRACKET(lLexer)
                Case ")" : lToken = New Q.CLOSING_BRACKET(lLexer)
                Case "," : lToken = New Q.COMMA(lLexer)
                Case "F" : lToken = New Q.FUNCTION(lLexer)
                Case "U" : lToken = New Q.OPERATOR_UNARY(lLexer)
                Case "1" : lToken = New Q.OPERATOR_PRIO_1(lLexer)
                Case "2" : lToken = New Q.OPERATOR_PRIO_2(lLexer)
                Case "3" : lToken = New Q.OPERATOR_PRIO_3(lLexer)
                Case "4" : lToken = New Q.OPERATOR_PRIO_4(lLexer)
                Case Else : lToken = New Q.OPERAND(lLexer)
            End Select
            ' The position index is what the error test reads back from the failing token.
            lToken.TokenSource = lIndex
            lToken.yytext = lParts(lParts.Length - 1)
            lResult.Add(lToken)
        Next
        Return lResult
    End Function

    ' Walks the node shapes QDbFormulaLine.ToFormulaLine reads, bracketing each operation.
    Private Shared Function Show(ByVal iNode As SYMBOL) As String
        If TypeOf iNode Is Q.OPERAND Then Return CType(iNode, TOKEN).yytext
        Assert.IsType(Of Q.FORMULA)(iNode)
        ' A bracketed group shows only its inner formula, so brackets in the input leave no mark
        ' beyond the operation's own parentheses.
        If TypeOf iNode.kids(0) Is Q.OPENING_BRACKET Then Return Show(iNode.kids(1))
        If TypeOf iNode.kids(0) Is Q.FUNCTION Then
            Dim lArgs As New System.Collections.Generic.List(Of String)
            ' The third child holds the argument list; commas are skipped so only the arguments
            ' are joined.
            For Each lKid As SYMBOL In CType(iNode.kids(2), SYMBOL).kids
                If Not TypeOf lKid Is Q.COMMA Then lArgs.Add(Show(lKid))
            Next
            Return CType(iNode.kids(0), TOKEN).yytext & "(" & String.Join(", ", lArgs) & ")"
        End If
        If iNode.kids.Count = 1 Then Return Show(iNode.kids(0))
        ' Two children are a unary operator and its operand, e.g. "U -" then "C" shows as "(-C)".
        If iNode.kids.Count = 2 Then Return "(" & CType(iNode.kids(0), TOKEN).yytext & Show(iNode.kids(1)) & ")"
        Return "(" & Show(iNode.kids(0)) & " " & CType(iNode.kids(1), TOKEN).yytext & " " & Show(iNode.kids(2)) & ")"
    End Function

    <Fact>
    Public Sub ParsesOperatorsBracketsFunctionsAndOperands()
        ' Priority-3 "*" binds tighter than priority-2 "+", and the unary minus takes only C,
        ' giving the expected nesting.
        Dim lRoot As SYMBOL = New Q.syntax().Parse(Tokens("F MAX", "(", "A", ",", "B", ")", "2 +", "U -", "C", "3 *", "(", "D", "2 -", "E", ")"))
        Assert.Equal("(MAX(A, B) + ((-C) * (D - E)))", Show(lRoot))
        ' The argument (A + B) keeps its own parentheses inside the call's, hence the doubled
        ' pair.
        Assert.Equal("SQRT((A + B))", Show(New Q.syntax().Parse(Tokens("F SQRT", "(", "A", "2 +", "B", ")"))))
    End Sub

    <Fact>
    Public Sub HigherPriorityBindsTighterAndEqualPrioritiesGroupLeft()
        ' Higher priority numbers bind tighter (4 inside 2 inside 1), and the two priority-1
        ' operators group from the left.
        Assert.Equal("((A 1 (B 2 (C 4 D))) 1 E)", Show(New Q.syntax().Parse(Tokens("A", "1 1", "B", "2 2", "C", "4 4", "D", "1 1", "E"))))
        Assert.Equal("((A 3 B) 3 C)", Show(New Q.syntax().Parse(Tokens("A", "3 3", "B", "3 3", "C"))))
    End Sub

    <Fact>
    Public Sub MalformedFormulaYieldsTheErrorAtItsPosition()
        ' One parser instance serves both parses, so the second parse also shows that a failed
        ' parse does not spoil the next.
        Dim lParser As New Q.syntax()
        ' Two operators in a row fail at "3 *", the third token, whose TokenSource is 2.
        Dim lError As [error] = Assert.IsType(Of [error])(lParser.Parse(Tokens("A", "2 +", "3 *", "B")))
        Assert.Equal(2, CType(lError.sym, TOKEN).TokenSource)

        ' Running out of input: the editor takes the position from the last symbol on the stack.
        lError = Assert.IsType(Of [error])(lParser.Parse(Tokens("(", "A", "2 +", "B")))
        ' With the closing bracket missing, the parser fails only on reaching the end, so the
        ' error symbol is EOF and carries no position.
        Assert.IsType(Of EOF)(lError.sym)
        ' Descending through the last child of each node from the top of the stack ends at the
        ' last token read, which is B at index 3.
        Dim lTop As SYMBOL = lParser.GetTopOfStack().m_value
        While Not TypeOf lTop Is TOKEN
            lTop = CType(lTop.kids.Top, SYMBOL)
        End While
        Assert.Equal(3, CType(lTop, TOKEN).TokenSource)
    End Sub
End Class
