''' <summary>
''' Decimal point token whose Name and Text are both ".". It is its own model object and counts as
''' an OPERAND. MeltTokens collects it with neighbouring value tokens, so 1, "." and 5 melt into one
''' constant "1.5".
''' </summary>
Friend Class QDbFormulaTokenDecimalSeparator
    Inherits QDbFormulaToken

    Public Const DECIMAL_SEPARATOR As String = "."

    Public Sub New()
        MyBase.new(DECIMAL_SEPARATOR)
    End Sub

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.OPERAND
    End Function

    Public Overrides ReadOnly Property Name() As String
        Get
            Return DECIMAL_SEPARATOR
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return DECIMAL_SEPARATOR
        End Get
    End Property

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

End Class
