' Holds one formula value as a string, taken from the LOW field of a deserialized value or from
' LowInt of a VariableValue. GetValue hands it back as LowInt of a new VariableValue, leaving the
' other fields at their defaults.
Namespace variables
Public Class BExFormulaValue
    Inherits BExValue

    Private pValue As String

    Friend Sub New()
    End Sub

    Friend Sub New(ByVal iValue As BExDeSer_Value)
        pValue = iValue.LOW
    End Sub

    Friend Sub New(ByVal iValue As BExValues.VariableValue)
        pValue = iValue.LowInt
    End Sub

    Public ReadOnly Property Value() As String
        Get
            Return pValue
        End Get
    End Property

    Public Overrides Function GetValue() As BExValues.VariableValue
        GetValue = New BExValues.VariableValue
        With GetValue
            .LowInt = pValue
        End With
    End Function

    Public Overrides Sub SetValue(ByVal iValue As BExValues.VariableValue)

    End Sub

End Class
End Namespace
