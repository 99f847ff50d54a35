''' <summary>
''' Comma token with fixed text ",". It is its own model object and classifies as COMMA, after which
''' CanBeUnary allows a unary sign.
''' </summary>
Friend Class QDbFormulaTokenComma
    Inherits QDbFormulaToken

    Public Const COMMA As String = ","

    Public Sub New()
        MyBase.new(COMMA)
    End Sub

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.COMMA
    End Function

End Class
