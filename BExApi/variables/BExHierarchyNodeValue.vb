' Holds a hierarchy node value as internal and external low and high keys plus the low text, read
' either from a deserialized value or from a VariableValue. GetValue copies the same five fields
' into a new VariableValue. A VariableValue passed in therefore comes back with those fields and
' no others.
Namespace variables
Public Class BExHierarchyNodeValue
    Inherits BExValue

    Private pHigh As String
    Private pHighExt As String
    Private pLow As String
    Private pLowExt As String
    Private pLowText As String

    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Unlike BExCharacteristicValue, both the low and the high keys are kept, but the high text is
    ''' not.
    ''' </summary>
    Friend Sub New(ByVal iValue As BExDeSer_Value)
        pHigh = iValue.HIGH
        pHighExt = iValue.HIGH_EXT
        pLow = iValue.LOW
        pLowExt = iValue.LOW_EXT
        pLowText = iValue.LOWTXT
    End Sub

    Friend Sub New(ByVal iValue As BExValues.VariableValue)
        pHigh = iValue.HighInt
        pHighExt = iValue.VarHighExt
        pLow = iValue.LowInt
        pLowExt = iValue.VarLowExt
        pLowText = iValue.VarLowText
    End Sub


    Public ReadOnly Property H1ierarchyKey() As String
        Get

        End Get
    End Property

    Public ReadOnly Property Hierarchy1Text() As String
        Get

        End Get
    End Property

    Public ReadOnly Property Hierarch1yValue() As BExCharacteristicValue
        Get

        End Get
    End Property

    Public Overrides Function GetValue() As BExValues.VariableValue
        GetValue = New BExValues.VariableValue
        With GetValue
            .LowInt = pLow
            .HighInt = pHigh
            .VarHighExt = pHighExt
            .VarLowExt = pLowExt
            .VarLowText = pLowText
        End With
    End Function

    Public Overrides Sub SetValue(ByVal iValue As BExValues.VariableValue)

    End Sub

End Class
End Namespace
