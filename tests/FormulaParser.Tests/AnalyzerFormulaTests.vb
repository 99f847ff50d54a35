''' <summary>The local formula dialog's path: tokens.Start, enumerate, syntax.Parse, then walk the tree.</summary>
Public Class AnalyzerFormulaTests

    ''' <summary>
    ''' Start scans the text, enumerating lTokens yields the symbols, and Parse returns either the
    ''' root FORMULA or an error symbol.
    ''' </summary>
    Private Shared Function Parse(ByVal iText As String) As SYMBOL
        Dim lTokens As New A.tokens
        Dim lTokenList As New ArrayList
        lTokens.Start(iText)
        For Each lToken As SYMBOL In lTokens
            lTokenList.Add(lToken)
        Next
        Return New A.syntax().Parse(lTokenList)
    End Function

    ' Walks the node shapes BExHWindLocalFormula.BuildTermFromFormula reads, bracketing each operation.
    Private Shared Function Show(ByVal iNode As SYMBOL) As String
        ' A token prints its text; a one-child formula passes through, a bracketed one prints its
        ' inner formula, four children are FUNCTION ( formula ), and anything else is a binary
        ' operation printed in brackets.
        If TypeOf iNode Is TOKEN Then Return CType(iNode, TOKEN).yytext
        Assert.IsAssignableFrom(Of A.FORMULA)(iNode)
        If iNode.kids.Count = 1 Then Return Show(iNode.kids(0))
        If TypeOf iNode.kids(0) Is A.OPENING_BRACKET Then Return Show(iNode.kids(1))
        If iNode.kids.Count = 4 Then Return CType(iNode.kids(0), A.FUNCTION).yytext & "(" & Show(iNode.kids(2)) & ")"
        Return "(" & Show(iNode.kids(0)) & " " & Show(iNode.kids(1)) & " " & Show(iNode.kids(2)) & ")"
    End Function

    <Fact>
    Public Sub ParsesOperatorsBracketsFunctionsAndOperands()
        Dim lRoot As SYMBOL = Parse("SQRT(4.5) + 'Revenue' * (2 - LOG10(100))")
        Assert.Equal("(SQRT(4.5) + ('Revenue' * (2 - LOG10(100))))", Show(lRoot))
        Assert.IsType(Of A.yysyntax.FORMULA_5)(lRoot)
        ' The quoted operand 'Revenue' sits three levels down, as a MEMBER token.
        Assert.IsType(Of A.MEMBER)(CType(CType(lRoot.kids(2), SYMBOL).kids(0), SYMBOL).kids(0))
    End Sub

    <Fact>
    Public Sub FollowsTheTablesPrecedence()
        ' Minus groups from the left, while ^ groups from the right and binds tighter, so 1 - 2 -
        ' 3 ^ 2 ^ 2 reads as (1 - 2) - (3 ^ (2 ^ 2)).
        Assert.Equal("((1 - 2) - (3 ^ (2 ^ 2)))", Show(Parse("1 - 2 - 3 ^ 2 ^ 2")))
        Assert.Equal("((8 / 4) / 2)", Show(Parse("8/4/2")))
    End Sub

    <Fact>
    Public Sub MalformedFormulaYieldsTheErrorAtItsPosition()
        ' Positions count from zero: in "7 + * 3" the '*' is at 4, and in "(7 + 3" the missing
        ' bracket is met at the end of input, position 6.
        Dim lError As [error] = Assert.IsType(Of [error])(Parse("7 + * 3"))
        Assert.IsType(Of A.TIMES)(lError.sym)
        Assert.Equal(4, CType(lError.sym, TOKEN).pos)

        lError = Assert.IsType(Of [error])(Parse("(7 + 3"))
        Assert.IsType(Of EOF)(lError.sym)
        Assert.Equal(6, CType(lError.sym, TOKEN).pos)

        ' The '&' stops the scan, which reports its position 2.
        Dim lStop As ToolsStopException = Assert.Throws(Of ToolsStopException)(Function() Parse("7 & 3"))
        Assert.Equal(2, lStop.pos)
    End Sub
End Class
