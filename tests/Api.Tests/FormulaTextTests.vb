''' <summary>
''' The display text of a local formula built from terms, as the formula dialog shows it.
''' </summary>
Public Class FormulaTextTests

    <Fact>
    Public Sub NestedDifferenceAndProductKeepTheirParentheses()
        Assert.Equal("1-(2-3)", New BExMembers.BExTerm(1).Substract(New BExMembers.BExTerm(2).Substract(New BExMembers.BExTerm(3))).toString())
        Assert.Equal("8/(2*4)", New BExMembers.BExTerm(8).Divide(New BExMembers.BExTerm(2).Mulitply(New BExMembers.BExTerm(4))).toString())
    End Sub

End Class
