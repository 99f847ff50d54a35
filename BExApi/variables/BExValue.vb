' Base for every variable value, each of which converts to and from the flat VariableValue record.
Namespace variables
    Public MustInherit Class BExValue
        Public MustOverride Sub SetValue(ByVal iValue As BExValues.VariableValue)
        Public MustOverride Function GetValue() As BExValues.VariableValue
        Public Sub New()

        End Sub
    End Class
End Namespace
