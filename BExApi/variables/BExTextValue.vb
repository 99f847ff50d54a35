' Text variable value that holds one string, the low side of whatever it was built or set from;
' GetValue and SetValue move it only through LowInt, so setting a string and then getting it
' returns that string unchanged.
Option Strict On
Namespace variables
    Public Class BExTextValue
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
            Dim lValue As BExValues.VariableValue
            lValue.LowInt = pValue
            Return lValue
        End Function
        Public Overrides Sub SetValue(ByVal iValue As BExValues.VariableValue)
            pValue = iValue.LowInt
        End Sub
    End Class
End Namespace
