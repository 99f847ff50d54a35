' Opening Bracket token
Friend Class QDbFormulaTokenBracketOpen
    Inherits QDbFormulaToken

    ''' <summary>
    ''' CreateValue compares stored Token operands with this text to rebuild the token.
    ''' </summary>
    Public Const BRACKET_OPEN As String = "("

    Public Sub New()
        MyBase.new(BRACKET_OPEN)
    End Sub

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    ''' <summary>
    ''' An opening bracket makes CanBeUnary return True, so the "-" in "(-2" counts as unary.
    ''' </summary>
    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.OPENING_BRACKET
    End Function

End Class
