' Hierarchy value in one of two forms: a deserialized record becomes a low-side characteristic
' value, exposed by Value, while a VariableValue keeps only its LowInt as a hierarchy key.
Namespace variables
    Public Class BExHierarchyValue
        Inherits BExValue
        Private pValue As BExCharacteristicValue
        Private pHierKey As String
        Friend Sub New()


        End Sub
        Friend Sub New(ByVal iValue As BExDeSer_Value)
            pValue = New BExCharacteristicValue(iValue, BExValues.BExOptions.Low)
        End Sub
        Friend Sub New(ByVal iValue As BExValues.VariableValue)
            pHierKey = iValue.LowInt
        End Sub
        Public ReadOnly Property Value() As BExCharacteristicValue
            Get
                Return pValue
            End Get
        End Property
        ''' <summary>
        ''' Only the hierarchy key goes out, in LowInt, and every other field stays Nothing; an
        ''' instance built from a record has no key to return.
        ''' </summary>
        Public Overrides Function GetValue() As BExValues.VariableValue
            Dim lValue As BExValues.VariableValue
            lValue.LowInt = pHierKey
            Return lValue
        End Function
        Public Overrides Sub SetValue(ByVal iValue As BExValues.VariableValue)
        End Sub
    End Class
End Namespace
