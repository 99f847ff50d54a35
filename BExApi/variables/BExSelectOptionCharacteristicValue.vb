' Holds one select-option range: an include or exclude sign, an operator, and low and high
' characteristic values. Both constructors and SetValue fill the same four fields, reading the
' sign and operator codes through SetSign and SetOperator. GetValue turns them back into a
' VariableValue through SignValue and OperatorValue, so the codes round-trip: "BT" read in becomes
' Between, which comes back out as "BT". OperatorText and SignText give display forms instead of
' codes.
Namespace variables
    Public Class BExSelectOptionCharacteristicValue
        Inherits BExValue
        ''' <summary>
        ''' The numbers matter only inside this class; the record codes are "I" and "E", read by
        ''' SetSign and written by SignValue.
        ''' </summary>
        Public Enum BExSign
            including = 0
            exlcuding = 1
        End Enum
        ''' <summary>
        ''' Each member has a two-letter code that SetOperator reads and OperatorValue writes; for
        ''' example, GreaterOrEqual is "GE".
        ''' </summary>
        Public Enum BExOperator
            Equal = 0
            NotEqual = 1
            Between = 2
            NotBetween = 3
            ContainsPattern = 4
            Lower = 5
            LowerOrEqual = 6
            Greater = 7
            GreaterOrEqual = 8
        End Enum
        Private pSign As BExSign
        Private pOperator As BExOperator
        Private pLowValue As BExCharacteristicValue
        Private pHighValue As BExCharacteristicValue
        ''' <summary>
        ''' Leaves both values Nothing and sign and operator at their zero defaults, including and
        ''' Equal, so GetValue needs the values set first.
        ''' </summary>
        Friend Sub New()

        End Sub
        ''' <summary>
        ''' Both sides are built from the same record; BExOptions tells each one whether to read the
        ''' low or the high fields.
        ''' </summary>
        Friend Sub New(ByVal iValue As BExDeSer_Value)
            pLowValue = New BExCharacteristicValue(iValue, BExValues.BExOptions.Low)
            pHighValue = New BExCharacteristicValue(iValue, BExValues.BExOptions.High)
            SetSign(iValue.SIGN)
            SetOperator(iValue.OPT)
        End Sub
        ''' <summary>
        ''' Builds the high value first, then writes the low fields into the same local record and
        ''' builds the low value; each value reads only its own side, as BExOptions selects.
        ''' </summary>
        Friend Sub New(ByVal iValue As BExValues.VariableValue)
            Dim lValue As BExDeSer_Value
            lValue.HIGH = iValue.HighInt
            lValue.HIGH_EXT = iValue.VarHighExt
            lValue.HIGHTXT = iValue.VarHighText
            pHighValue = New BExCharacteristicValue(lValue, BExValues.BExOptions.High)
            lValue.LOW = iValue.LowInt
            lValue.LOW_EXT = iValue.VarLowExt
            lValue.LOWTXT = iValue.VarLowText
            pLowValue = New BExCharacteristicValue(lValue, BExValues.BExOptions.Low)
            SetSign(iValue.Sign)
            SetOperator(iValue.Operator)
        End Sub

        Public ReadOnly Property [Sign]() As BExSign
            Get
                Return pSign
            End Get
        End Property
        Public ReadOnly Property [Operator]() As BExOperator
            Get
                Return pOperator
            End Get
        End Property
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
        ''' Display symbol for the operator. An unknown operator goes to RaiseXMessage and falls out
        ''' of the Select, so the property returns Nothing if that call returns.
        ''' </summary>
        Public ReadOnly Property OperatorText() As String
            Get

                Select Case [Operator]
                    Case BExOperator.Between
                        Return "[]"
                    Case BExOperator.Equal
                        Return "="
                    Case BExOperator.ContainsPattern
                        Return "*"
                    Case BExOperator.Greater
                        Return ">"
                    Case BExOperator.GreaterOrEqual
                        Return ">="
                    Case BExOperator.Lower
                        Return "<"
                    Case BExOperator.LowerOrEqual
                        Return "<="
                    Case BExOperator.NotBetween
                        Return "![]"
                    Case BExOperator.NotEqual
                        Return "<>"
                    Case Else
                        RaiseXMessage(New System.Exception("Invalid Operator Text"))
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Gives the two-letter code that SetOperator accepts, so GetValue output fed back into
        ''' SetValue keeps the same operator; for example, NotBetween gives "NB".
        ''' </summary>
        Public ReadOnly Property OperatorValue() As String
            Get
                Dim lOperator As String
                Select Case [Operator]
                    Case BExOperator.Between
                        lOperator = "BT"
                    Case BExOperator.Equal
                        lOperator = "EQ"
                    Case BExOperator.ContainsPattern
                        lOperator = "CP"
                    Case BExOperator.Greater
                        lOperator = "GT"
                    Case BExOperator.GreaterOrEqual
                        lOperator = "GE"
                    Case BExOperator.Lower
                        lOperator = "LT"
                    Case BExOperator.LowerOrEqual
                        lOperator = "LE"
                    Case BExOperator.NotBetween
                        lOperator = "NB"
                    Case BExOperator.NotEqual
                        lOperator = "NE"
                    Case Else
                        RaiseXMessage(New System.Exception("InvalidOperatorText"))
                End Select
                Return lOperator
            End Get
        End Property
        ''' <summary>
        ''' Readable word for the sign; the one-letter codes come from SignValue.
        ''' </summary>
        Public ReadOnly Property SignText() As String
            Get
                Dim lSign As String
                Select Case Sign
                    Case BExSign.including
                        lSign = "Include"
                    Case BExSign.exlcuding
                        lSign = "Exclude"
                    Case Else
                        RaiseXMessage(New System.Exception("InvalidSignText"))
                End Select
                Return lSign
            End Get
        End Property
        Public ReadOnly Property SignValue() As String
            Get
                Dim lSign As String
                Select Case Sign
                    Case BExSign.including
                        lSign = "I"
                    Case BExSign.exlcuding
                        lSign = "E"
                    Case Else
                        RaiseXMessage(New System.Exception("Invalid Sign Text"))
                End Select
                Return lSign
            End Get
        End Property
        ''' <summary>
        ''' Packs the internal key, external key and short text of both sides, plus the coded sign
        ''' and operator. VarID and VarHandle stay Nothing, so this record fails the handle and name
        ''' check in BExValues.SetValue unless the caller fills them in.
        ''' </summary>
        Public Overrides Function GetValue() As BExValues.VariableValue
            Dim lValue As BExValues.VariableValue
            lValue.LowInt = pLowValue.Internal
            lValue.HighInt = pHighValue.Internal
            lValue.VarLowText = pLowValue.ShortText
            lValue.VarHighText = pHighValue.ShortText
            lValue.VarHighExt = pHighValue.External
            lValue.VarLowExt = pLowValue.External
            lValue.Sign = SignValue
            lValue.Operator = OperatorValue
            Return lValue
        End Function
        ''' <summary>
        ''' Replaces all four fields in the same order as the VariableValue constructor; a sign code
        ''' other than "I" or "E" keeps the earlier sign.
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
            SetSign(iValue.Sign)
            SetOperator(iValue.Operator)
        End Sub
        ''' <summary>
        ''' Codes other than "I" and "E" raise nothing and leave pSign unchanged, which for a new
        ''' instance means including.
        ''' </summary>
        Private Sub SetSign(ByVal iSign As String)
            Select Case iSign
                Case "I"
                    pSign = BExSign.including
                Case "E"
                    pSign = BExSign.exlcuding
            End Select
        End Sub
        ''' <summary>
        ''' Unknown codes go to RaiseXMessage and pOperator keeps its earlier value; Nothing
        ''' compares equal to an empty string here, so it also lands in Case Else.
        ''' </summary>
        Private Sub SetOperator(ByVal iOperator As String)

            Select Case iOperator
                Case "EQ"
                    pOperator = BExOperator.Equal
                Case "NE"
                    pOperator = BExOperator.NotEqual
                Case "LE"
                    pOperator = BExOperator.LowerOrEqual
                Case "LT"
                    pOperator = BExOperator.Lower
                Case "GE"
                    pOperator = BExOperator.GreaterOrEqual
                Case "GT"
                    pOperator = BExOperator.Greater
                Case "BT"
                    pOperator = BExOperator.Between
                Case "NB"
                    pOperator = BExOperator.NotBetween
                Case "CP"
                    pOperator = BExOperator.ContainsPattern
                Case Else
                    RaiseXMessage(New System.Exception("InvalidOperator"))
            End Select
        End Sub
    End Class
End Namespace
