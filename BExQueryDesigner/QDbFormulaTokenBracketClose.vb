''' <summary>
''' Closing bracket token with fixed text ")". It is its own model object and classifies as
''' CLOSING_BRACKET, so CanBeUnary makes a following plus or minus binary.
''' </summary>
Friend Class QDbFormulaTokenBracketClose
    Inherits QDbFormulaToken

    Public Const BRACKET_CLOSE As String = ")"

    Public Sub New()
        MyBase.new(BRACKET_CLOSE)
    End Sub

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.CLOSING_BRACKET
    End Function

End Class
