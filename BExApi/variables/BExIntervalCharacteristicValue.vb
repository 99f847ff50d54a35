' Holds one interval row of a characteristic variable as a low and a high BExCharacteristicValue
' plus operator and sign strings. It is built either from a server record (BExDeSer_Value) or from
' the flat BExValues.VariableValue transfer record. GetValue flattens the row back into a
' VariableValue, and SetValue rebuilds all four fields from one. BExValues creates these rows when
' the owning variable's ParameterSelection is Interval.
Option Strict On
Namespace variables
    ''' <summary>
    ''' One interval row. Unlike the select-option class, operator and sign are kept as raw server
    ''' strings without any check, and GetValue returns them unchanged.
    ''' </summary>
    Public Class BExIntervalCharacteristicValue
        Inherits BExValue
        Private pLowValue As BExCharacteristicValue
        Private pHighValue As BExCharacteristicValue
        Private pOperator As String
        Private pSign As String
        ''' <summary>
        ''' Leaves every field unset, so GetValue cannot read pLowValue or pHighValue until SetValue
        ''' has filled both sides.
        ''' </summary>
        Friend Sub New()

        End Sub
        Friend Sub New(ByVal iValue As BExDeSer_Value)
            ' The same server record feeds both sides, and only the BExOptions argument differs
            ' between the two calls.
            pLowValue = New BExCharacteristicValue(iValue, BExValues.BExOptions.Low)
            pHighValue = New BExCharacteristicValue(iValue, BExValues.BExOptions.High)
            pOperator = iValue.OPT
            pSign = iValue.SIGN
        End Sub
        Friend Sub New(ByVal iValue As BExValues.VariableValue)
            ' Same two-step fill as the select-option class: the high value is built before the
            ' low fields are set on the shared record.
            Dim lValue As BExDeSer_Value
            lValue.HIGH = iValue.HighInt
            lValue.HIGH_EXT = iValue.VarHighExt
            lValue.HIGHTXT = iValue.VarHighText
            pHighValue = New BExCharacteristicValue(lValue, BExValues.BExOptions.High)
            lValue.LOW = iValue.LowInt
            lValue.LOW_EXT = iValue.VarLowExt
            lValue.LOWTXT = iValue.VarLowText
            pLowValue = New BExCharacteristicValue(lValue, BExValues.BExOptions.Low)
            pOperator = iValue.Operator
            pSign = iValue.Sign
        End Sub
        Public ReadOnly Property LowValue() As BExCharacteristicValue
            Get
                Return pLowValue
            End Get
        End Property
        Public ReadOnly Property HighValue() As BExCharacteristicValue
            Get
                Return pHighValue
            End Get
        End Property
        ''' <summary>
        ''' VarID and VarHandle are not filled here, so a caller passing this result to
        ''' BExValues.SetValue must set both, because that method ignores records whose handle and
        ''' name do not match.
        ''' </summary>
        Public Overrides Function GetValue() As BExValues.VariableValue
            Dim lValue As BExValues.VariableValue
            lValue.LowInt = pLowValue.Internal
            lValue.HighInt = pHighValue.Internal
            lValue.VarLowText = pLowValue.ShortText
            lValue.VarHighText = pHighValue.ShortText
            lValue.VarHighExt = pHighValue.External
            lValue.VarLowExt = pLowValue.External
            lValue.Operator = pOperator
            lValue.Sign = pSign
            Return lValue
        End Function
        ''' <summary>
        ''' Both sides are replaced with new objects rather than updated, so references taken
        ''' earlier from LowValue or HighValue keep the old values.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal iValue As BExValues.VariableValue)
            Dim lValue As BExDeSer_Value
            lValue.HIGH = iValue.HighInt
            lValue.HIGH_EXT = iValue.VarHighExt
            lValue.HIGHTXT = iValue.VarHighText
            pHighValue = New BExCharacteristicValue(lValue, BExValues.BExOptions.High)
            lValue.LOW = iValue.LowInt
            lValue.LOW_EXT = iValue.VarLowExt
            lValue.LOWTXT = iValue.VarLowText
            pLowValue = New BExCharacteristicValue(lValue, BExValues.BExOptions.Low)
            pOperator = iValue.Operator
            pSign = iValue.Sign
        End Sub
    End Class
End Namespace
