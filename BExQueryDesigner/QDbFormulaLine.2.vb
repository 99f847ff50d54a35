''' <summary>
''' Represents one step of a calculated formula: an operator with up to two operands, where an
''' operand may itself be another step (a helper line), so the steps form an expression tree. Every
''' line adds itself on construction to the QDcFormulaLine collection passed in, and helper lines
''' are created in or looked up from that collection by their step key. FromTable and ToTable move a
''' step to and from an RSZ_X_CALC row, with the operand flags worked out from each operand's
''' runtime type. ToFormulaLine builds the tree from a FormulaParser symbol tree, ToTokenList
''' flattens it back into editor tokens with brackets chosen by operator priority, and Complexity
''' classifies the step by combining the aggregations of its operands.
''' </summary>
Friend Class QDbFormulaLine
    Inherits QDbModelBase

    Public Sub New(ByVal iStepNumber As String, ByVal iFormulaLines As QDcFormulaLine)
        ' The step number is kept both as an integer and, through the base Key, as the original
        ' string, so a key such as "003" stays padded while StepNumber reads 3.
        mStepNumber = QDgEnum.ToInteger(iStepNumber)
        MyBase.Key = iStepNumber
        mFormulaLines = iFormulaLines
        ' Registering here means every line, including helper lines made during ToFormulaLine, can
        ' later be found in the same collection by its key, which CreateValue relies on for
        ' HelpLine operands.
        iFormulaLines.Add(Me)
    End Sub

    ''' <summary>
    ''' Only the operands are reset; the operator and step number are kept, so a cleared line reads
    ''' back as "( Nothing = Nothing )" only if the operator was already empty.
    ''' </summary>
    Public Sub Clear()
        Operand1 = Nothing
        Operand2 = Nothing
    End Sub

    Public Property Operand1() As IQDCollectionEntry
        Get
            Return mOperand1
        End Get
        Set(ByVal Value As IQDCollectionEntry)
            mOperand1 = Value
        End Set
    End Property

    Public ReadOnly Property Operand1Flag() As QDeOperandFlag
        Get
            Return OperandFlag(Operand1)
        End Get
    End Property

    Public Property Operand2() As IQDCollectionEntry
        Get
            Return mOperand2
        End Get
        Set(ByVal Value As IQDCollectionEntry)
            mOperand2 = Value
        End Set
    End Property

    Public ReadOnly Property Operand2Flag() As QDeOperandFlag
        Get
            Return OperandFlag(Operand2)
        End Get
    End Property

    Public Property [Operator]() As String
        Get
            ' An empty stored operator stands for assignment; VB string comparison also treats
            ' Nothing as equal to "", so a line whose operator was set to Nothing reads back as
            ' "=" too.
            If mOperator = "" Then
                Return "="
            Else
                Return mOperator
            End If
        End Get
        Set(ByVal Value As String)
            ' The reverse mapping keeps "=" out of storage, so setting "=" and then reading gives
            ' "=", while ToTable writes "=" into OPERA through this getter.
            If Value = "=" Then
                mOperator = ""
            Else
                mOperator = Value
            End If
        End Set
    End Property

    Public Property StepNumber() As Integer
        Get
            Return mStepNumber
        End Get
        Set(ByVal Value As Integer)
            mStepNumber = Value
        End Set
    End Property

    Public Property FormulaLines() As QDcFormulaLine
        Get
            Return mFormulaLines
        End Get
        Set(ByVal Value As QDcFormulaLine)
            mFormulaLines = Value
        End Set
    End Property

    Friend Sub FromTable(ByVal isCalc As dramevel.bi.et.Communication.RZX0.RSZ_X_CALC, ByVal iElements As QDcElement)
        ' The operator goes through the property setter, so an OPERA of "=" is stored as empty.
        [Operator] = isCalc.OPERA
        ' Each operand is rebuilt from its flag and raw value; a HelpLine operand is only found if
        ' that line is already in FormulaLines, so referenced lines have to be loaded before this
        ' one.
        Operand1 = CreateValue(QDgEnum.ToOperandFlag(isCalc.O1FLG), isCalc.OPER1, iElements)
        Operand2 = CreateValue(QDgEnum.ToOperandFlag(isCalc.O2FLG), isCalc.OPER2, iElements)
    End Sub

    Private Function CreateValue(ByVal iValueFlag As QDeOperandFlag, ByVal iValue As String, ByVal iElements As QDcElement) As IQDCollectionEntry
        Dim ret As IQDCollectionEntry = Nothing

        Select Case iValueFlag
            ' A Nil flag leaves the operand as Nothing.
            Case QDeOperandFlag.Nil
            Case QDeOperandFlag.BaseKeyfigure, QDeOperandFlag.Formula, QDeOperandFlag.Variable
                ' Base key figures, formulas and variables all come from the element collection by
                ' key, so the flag only chooses where to look, not the resulting type.
                ret = iElements(iValue)
            Case QDeOperandFlag.HelpLine
                ret = FormulaLines(iValue)
            Case QDeOperandFlag.Constant
                ' A constant is wrapped as a new QDbValue holding the raw string, for example
                ' "2.5".
                ret = New QDbValue(iValue)
            Case QDeOperandFlag.InfoObject
                ret = QDgGlobal.InfoObjects(iValue)
            Case Else
                ' Any other flag raises the assertion and the operand stays Nothing.
                Trace.Assert(False, QDgGlobal.DisplayClassAndMethod & "- Unknown O1FLG")
        End Select
        Return ret
    End Function

    Friend Function ToTable(ByVal isCalc As dramevel.bi.et.Communication.RZX0.RSZ_X_CALC, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' The step number is written in ABAP form padded to three positions, matching the "d3"
        ' keys that ToFormulaLine gives helper lines.
        isCalc.STEPNR = QDgEnum.ToAbap(StepNumber, 3)
        isCalc.OPERA = [Operator]
        isCalc.OPER1 = GetValue(Operand1, iToTableInfo)
        ' Flags are not stored on the line; they are recomputed from the operand types by
        ' OperandFlag each time the row is written.
        isCalc.O1FLG = QDgEnum.ToAbap(Operand1Flag)
        isCalc.OPER2 = GetValue(Operand2, iToTableInfo)
        isCalc.O2FLG = QDgEnum.ToAbap(Operand2Flag)
        Return True
    End Function

    Private Function GetValue(ByVal iValue As IQDCollectionEntry, ByVal iToTableInfo As QDbToTableInfo) As String
        Dim ret As String = ""

        If TypeOf iValue Is QDbElement Then
            ' Elements are written through QDgGlobal.GetValue with the table info; every other
            ' operand, helper lines included, is written as its Key, and a missing operand as "".
            ret = QDgGlobal.GetValue(CType(iValue, QDbElement), iToTableInfo)
        Else
            ret = GetValue(iValue)
        End If

        Return ret
    End Function

    Private Function GetValue(ByVal iValue As IQDCollectionEntry) As String
        Dim ret As String = ""

        If Not iValue Is Nothing Then
            ret = iValue.Key
        End If

        Return ret
    End Function

    Public Function Complexity(ByRef eAggregation As QDsAggregation) As QDeFormulaComplexity
        Dim aggOfOperand1 As QDsAggregation = Nothing
        Dim aggOfOperand2 As QDsAggregation = Nothing
        Dim ret As QDeFormulaComplexity

        ' The aggregation is reset first, so the caller receives Empty whenever the result is
        ' Complex or neither branch assigns one.
        eAggregation = QDsAggregation.Empty

        If Operand2 Is Nothing Then
            ' NODIM takes no real second operand, so it is rated as if its operand were the
            ' constant 1, which gives Assignment and then BasicOperands because NODIM is not "=".
            If [Operator] = "NODIM" Then
                ret = OperandComplexity(New QDbValue("1"), eAggregation)
            Else
                ret = OperandComplexity(Operand1, eAggregation)
            End If
            ' Any operator other than "=" on a single operand turns a plain Assignment into
            ' BasicOperands.
            If [Operator] <> "=" And ret = QDeFormulaComplexity.Assignment Then
                ret = QDeFormulaComplexity.BasicOperands
            End If
            ' An Assignment result survives only for a pure "=" step whose operand is a
            ' QDbInfoObject; every other single-operand Assignment becomes BasicOperands.
            If ret = QDeFormulaComplexity.Assignment And Not TypeOf Operand1 Is QDbInfoObject Then
                ret = QDeFormulaComplexity.BasicOperands
            End If
        Else
            Dim complexityOfOperand1 As QDeFormulaComplexity = OperandComplexity(Operand1, aggOfOperand1)
            Dim complexityOfOperand2 As QDeFormulaComplexity = OperandComplexity(Operand2, aggOfOperand2)

            ' When one side has no general aggregation (Nil), it takes the other side's, so a
            ' constant combined with a key figure is judged by the key figure's aggregation alone.
            If aggOfOperand1.General = QDeAggregationType.Nil Then
                aggOfOperand1 = aggOfOperand2
            ElseIf aggOfOperand2.General = QDeAggregationType.Nil Then
                aggOfOperand2 = aggOfOperand1
            End If

            ' A Complex operand or a general aggregation of None makes the whole step Complex;
            ' otherwise the step is BasicOperands only when both aggregations are equal, and that
            ' shared aggregation is passed back. For example, two key figures with equal
            ' aggregations give BasicOperands, and with different aggregations give Complex.
            If complexityOfOperand1 = QDeFormulaComplexity.Complex Or _
                complexityOfOperand2 = QDeFormulaComplexity.Complex Or _
                aggOfOperand1.General = QDeAggregationType.None Then
                ret = QDeFormulaComplexity.Complex
            ElseIf aggOfOperand1.Equals(aggOfOperand2) Then
                ret = QDeFormulaComplexity.BasicOperands
                eAggregation = aggOfOperand1
            Else
                ret = QDeFormulaComplexity.Complex
            End If
        End If
        Return ret
    End Function


    Public Shared Function OperandFlag(ByVal iOperand As IQDCollectionEntry) As QDeOperandFlag
        ' The type tests run in this order, so an operand matching more than one test gets the
        ' flag of the first match.
        If iOperand Is Nothing Then
            Return QDeOperandFlag.Nil
        ElseIf TypeOf iOperand Is QDbVariable Then
            Return QDeOperandFlag.Variable
        ElseIf TypeOf iOperand Is QDbElement Then
            ' Elements are split by Reusable: a reusable element is written as a Formula, any
            ' other as a base key figure.
            If CType(iOperand, QDbElement).Reusable Then
                Return QDeOperandFlag.Formula
            Else
                Return QDeOperandFlag.BaseKeyfigure
            End If
        ElseIf TypeOf iOperand Is QDbInfoObject Then
            Return QDeOperandFlag.InfoObject
        ElseIf TypeOf iOperand Is QDbFormulaLine Then
            Return QDeOperandFlag.HelpLine
        ElseIf TypeOf iOperand Is QDbValue Then
            Return QDeOperandFlag.Constant
        ElseIf TypeOf iOperand Is QDbFormulaToken Then
            Return QDeOperandFlag.Token
        ElseIf TypeOf iOperand Is QDbFormulaOperator Then
            Return QDeOperandFlag.Operator
        Else
            ' For an unknown type the assertion fires and the function ends without a Return,
            ' giving the default value of QDeOperandFlag.
            Trace.Assert(False, QDgGlobal.DisplayClassAndMethod & "- Unknown operand type in Formula")
        End If
    End Function

    Private Function OperandComplexity(ByVal iOperand As IQDCollectionEntry, ByRef eAggregation As QDsAggregation) As QDeFormulaComplexity
        Dim KeyFigure As QDbKeyFigure

        ' The aggregation is reset first, so every branch except the key figure and nested formula
        ' branches reports Empty, and a type matched by no branch returns the enum's default with
        ' Empty.
        eAggregation = QDsAggregation.Empty
        If iOperand Is Nothing Then
            Return QDeFormulaComplexity.Nil
        ElseIf TypeOf iOperand Is QDbKeyFigure Then
            OperandComplexity = QDeFormulaComplexity.Assignment
            KeyFigure = CType(iOperand, QDbKeyFigure)
            eAggregation = KeyFigure.Aggregation
        ElseIf TypeOf iOperand Is QDbVariable Or TypeOf iOperand Is QDbFormulaLine Then
            OperandComplexity = QDeFormulaComplexity.Assignment
            eAggregation = QDsAggregation.Empty
        ElseIf TypeOf iOperand Is QDbFormula Then
            ' The nested formula's Complexity call is used only to fill eAggregation; its returned
            ' value is overwritten, so a nested formula always counts as BasicOperands here.
            OperandComplexity = CType(iOperand, QDbFormula).Complexity(eAggregation)
            OperandComplexity = QDeFormulaComplexity.BasicOperands
        ElseIf TypeOf iOperand Is QDbValue Then
            OperandComplexity = QDeFormulaComplexity.Assignment
            eAggregation = QDsAggregation.Empty
        End If
    End Function


    'Example for parsing
    '8 = ( ( ( 2 - 6 ) + ( 3 + 5 ) ) + ( 7 + ( 8 * ( 9 + 10 ) ) ) )
    Public Function Parse() As String
        ' Builds a fully bracketed text by recursing into helper lines; for example, "+" with an
        ' operand A that has no debug support and a helper line "B * C" gives "( A + ( B * C ) )".
        Dim ret As String = "( "

        If TypeOf Operand1 Is QDbFormulaLine Then
            ret = ret & CType(Operand1, QDbFormulaLine).Parse
        ElseIf TypeOf Operand1 Is IQDDebugSupport Then
            ret = ret & CType(Operand1, IQDDebugSupport)._Debug
        Else
            ' Operands without debug support show their Key, and a missing operand shows as an
            ' empty string, so a one-operand step looks like "( A NODIM  )".
            ret = ret & GetValue(Operand1)
        End If

        ret = ret & " " & [Operator] & " "

        If TypeOf Operand2 Is QDbFormulaLine Then
            ret = ret & CType(Operand2, QDbFormulaLine).Parse
        ElseIf TypeOf Operand2 Is IQDDebugSupport Then
            ret = ret & CType(Operand2, IQDDebugSupport)._Debug
        Else
            ret = ret & GetValue(Operand2)
        End If

        ret = ret & " )"

        Return ret
    End Function

    Public Function ContainsSelectionReference() As Boolean
        ' Only the two direct operands are checked; selections inside helper lines are not found.
        If TypeOf Operand1 Is QDbSelection Or TypeOf Operand2 Is QDbSelection Then
            Return True
        Else
            Return False
        End If
    End Function

    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            ' A formula line reports no dependencies of its own.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property IsKeyfigure() As Boolean
        Get
            Dim ret As Boolean

            ' The result starts False and is True only if Operand1 is a key-figure selection; a
            ' selection in Operand2 can then turn it back to False, while any other Operand2
            ' leaves it unchanged.
            If TypeOf Operand1 Is QDbSelection Then
                ret = CType(Operand1, QDbSelection).IsKeyfigure
            End If
            If ret = True And TypeOf Operand2 Is QDbSelection Then
                ret = CType(Operand2, QDbSelection).IsKeyfigure
            End If
            Return ret
        End Get
    End Property

    Public Shadows ReadOnly Property Key() As String
        Get
            ' Shadowing makes Key read-only when used through this class; it is only set by the
            ' constructor through MyBase.Key.
            Return MyBase.Key
        End Get
    End Property

    Public Overrides ReadOnly Property _Debug() As String
        Get
            ' Produces text such as "FLI: 3, <flag1>_A * <flag2>_B", with each operand key
            ' prefixed by its ABAP operand flag.
            Return String.Format("FLI: {0}, {4}_{1} {2} {5}_{3}", _
                                 StepNumber, _
                                 GetValue(Operand1), _
                                 [Operator], _
                                 GetValue(Operand2), _
                                 QDgEnum.ToAbap(Operand1Flag), _
                                 QDgEnum.ToAbap(Operand2Flag))
        End Get
    End Property

    Protected Overrides Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)
        Dim onode As QDbProtocolNode

        ' The node shows only the two operand keys, not the operator or the step number.
        onode = New QDbProtocolNode(GetValue(Operand1) & " " & GetValue(Operand2))

        iParent.Nodes.Add(onode)
    End Sub

    Public Function ToTokenList(ByRef eTokenList As QDcFormulaToken, Optional ByVal iPreviousOperator As QDbFormulaOperator = Nothing, Optional ByVal iIsFirstOperand As Boolean = False) As Boolean
        Dim retValue As Boolean = True 'True on success
        Dim ret As Boolean = False
        Dim newOperator As QDbFormulaOperator = Nothing
        Dim oToken As QDbFormulaToken = Nothing
        Dim oTokenEmpty As QDbFormulaTokenEmpty = Nothing

        ' An "=" step just emits its first operand (see the Else branch); every other operator has
        ' to be found in QDbFormula.Operators, since newOperator is used without a check.
        If [Operator] <> "=" Then
            newOperator = QDbFormula.Operators([Operator])
            ' A function is written in prefix form: its name token, then an opening bracket, with
            ' every token followed by an empty spacer token.
            If newOperator.IsFunction Then
                oToken = New QDbFormulaToken(newOperator)
                oToken.Tokens = eTokenList
                eTokenList.Add(oToken)
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                eTokenList.Add(oTokenEmpty)
                oToken = New QDbFormulaTokenBracketOpen
                oToken.Tokens = eTokenList
                eTokenList.Add(oToken)
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                eTokenList.Add(oTokenEmpty)
            End If
            If Not iPreviousOperator Is Nothing Then
                ' Brackets are needed when this operator binds more weakly than the parent, or
                ' binds equally as the parent's right operand while the parent is not associative,
                ' or is a comparison or logical operator. The leading ";" means every name found
                ' in the list is at an index above 0, while IndexOf gives -1 for names not found.
                ret = (newOperator.Priority < iPreviousOperator.Priority) OrElse _
                    ((newOperator.Priority = iPreviousOperator.Priority) AndAlso _
                     Not iIsFirstOperand AndAlso Not iPreviousOperator.Associative) OrElse _
                    (";==;>=;<=;<>;AND;OR;NOT;XOR".IndexOf(newOperator.Name) > 0)
            End If
            If ret AndAlso Not newOperator.IsFunction Then
                oToken = New QDbFormulaTokenBracketOpen
                oToken.Tokens = eTokenList
                eTokenList.Add(oToken)
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                eTokenList.Add(oTokenEmpty)
            End If
            If Not Operand2 Is Nothing Then
                ' The first operand is emitted before the operator token, with iIsFirstOperand
                ' True, so an equal-priority left operand is not bracketed; for example, with "*"
                ' above "+", line "*"(line "+"(A, B), C) becomes ( A + B ) * C.
                retValue = ToTokenList(newOperator, Operand1, True, eTokenList) OrElse retValue
            End If
            If newOperator.IsFunction Then
                ' A two-parameter function separates its arguments with a comma token; a binary
                ' operator instead emits its own token between the operands.
                If newOperator.ParamCount = 2 Then
                    oToken = New QDbFormulaTokenComma
                    oToken.Tokens = eTokenList
                    eTokenList.Add(oToken)
                    oTokenEmpty = New QDbFormulaTokenEmpty
                    oTokenEmpty.Tokens = eTokenList
                    eTokenList.Add(oTokenEmpty)
                End If
            Else
                oToken = New QDbFormulaToken(newOperator)
                oToken.Tokens = eTokenList
                eTokenList.Add(oToken)
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                eTokenList.Add(oTokenEmpty)
            End If
            If Operand2 Is Nothing Then
                ' With no second operand, the first operand follows the operator, so a unary
                ' operator or a one-argument function comes out as, for example, NOT x or F( x ).
                If TypeOf Operand1 Is QDbFormulaLine Then
                    retValue = CType(Operand1, QDbFormulaLine).ToTokenList(eTokenList)
                Else
                    oToken = New QDbFormulaToken(CType(Operand1, IQDDisplayable))
                    oToken.Tokens = eTokenList
                    eTokenList.Add(oToken)
                    oTokenEmpty = New QDbFormulaTokenEmpty
                    oTokenEmpty.Tokens = eTokenList
                    eTokenList.Add(oTokenEmpty)
                End If
            ElseIf newOperator.ParamCount = 2 Then
                ' The second operand is emitted only for operators whose ParamCount is 2, and it
                ' is passed as a non-first operand so that the associativity rule applies.
                retValue = ToTokenList(newOperator, Operand2, False, eTokenList)
            End If
            ' The closing bracket matches whichever opening bracket was added, either the
            ' precedence bracket or the function's own bracket.
            If ret OrElse newOperator.IsFunction Then
                oToken = New QDbFormulaTokenBracketClose
                oToken.Tokens = eTokenList
                eTokenList.Add(oToken)
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                eTokenList.Add(oTokenEmpty)
            End If
        Else
            ' In an assignment step only Operand1 is emitted; Operand2 is never turned into
            ' tokens.
            If TypeOf Operand1 Is QDbFormulaLine Then
                retValue = CType(Operand1, QDbFormulaLine).ToTokenList(eTokenList)
            Else
                oToken = New QDbFormulaToken(CType(Operand1, IQDDisplayable))
                oToken.Tokens = eTokenList
                eTokenList.Add(oToken)
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                eTokenList.Add(oTokenEmpty)
            End If
        End If
        Return retValue
    End Function

    'helper routine of "ToTokenList"
    Private Function ToTokenList(ByVal iOperator As QDbFormulaOperator, ByVal iOperand As IQDCollectionEntry, ByVal iIsFirstOperand As Boolean, ByRef eTokenList As QDcFormulaToken) As Boolean
        Dim retValue As Boolean
        Dim oToken As QDbFormulaToken    'token depending on iOperand
        Dim oTokenEmpty As QDbFormulaTokenEmpty
        ' A helper line recurses with the parent operator so that it can decide its own brackets;
        ' only this path sets the result, so for any other operand the helper returns False.
        If TypeOf iOperand Is QDbFormulaLine Then
            retValue = CType(iOperand, QDbFormulaLine).ToTokenList(eTokenList, iOperator, iIsFirstOperand)
        Else
            Dim oToke As IQDDisplayable = CType(iOperand, IQDDisplayable)
            ' A constant is split into one token per character, with "." becoming a decimal
            ' separator token, and a single spacer follows the whole number; for example, "12.5"
            ' gives 1, 2, separator, 5, then the spacer.
            If TypeOf iOperand Is QDbValue Then
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                For Each c As Char In oToke.Text.ToCharArray
                    If c = "." Then
                        oToken = New QDbFormulaTokenDecimalSeparator
                        oToken.Tokens = eTokenList
                        eTokenList.Add(oToken)
                    Else
                        Dim value As IQDNamedObject = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, c.ToString, QDmMetaBase.MetaFormula)
                        oToken = New QDbFormulaToken(value)
                        oToken.Tokens = eTokenList
                        eTokenList.Add(oToken)
                    End If
                Next
                eTokenList.Add(oTokenEmpty)
            Else
                oToken = New QDbFormulaToken(oToke)
                oToken.Tokens = eTokenList
                eTokenList.Add(oToken)
                oTokenEmpty = New QDbFormulaTokenEmpty
                oTokenEmpty.Tokens = eTokenList
                eTokenList.Add(oTokenEmpty)
            End If
        End If
        Return retValue

    End Function

    Public Function ToFormulaLine(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        ' Numbering starts at 1 for this line, and helper lines count upward from there, so the
        ' first helper line gets the key "002".
        Return ToFormulaLine(iSymbol, 1)
    End Function

    Private Function ToFormulaLine(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL, _
                                 ByRef eStepCount As Integer, _
                                 Optional ByVal iOperator As dramevel.bi.et.BExCommon.FormulaParser.TOKEN = Nothing) As Boolean
        Dim oOperand1 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL
        Dim oOperand2 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL
        Dim oOperator As dramevel.bi.et.BExCommon.FormulaParser.TOKEN

        oOperator = iOperator

        'remove oversize of redundant brackets and functions
        If iSymbol.kids.Count > 1 AndAlso _
                TypeOf iSymbol.kids.Item(0) Is FormulaParser.OPENING_BRACKET Then
            Return ToFormulaLine(CType(iSymbol.kids.Item(1), dramevel.bi.et.BExCommon.FormulaParser.SYMBOL), eStepCount, oOperator)
        ElseIf iSymbol.kids.Count > 2 AndAlso _
                TypeOf iSymbol.kids.Item(0) Is FormulaParser.FUNCTION Then
            oOperator = CType(iSymbol.kids.Item(0), dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
            Return ToFormulaLine(CType(iSymbol.kids.Item(2), dramevel.bi.et.BExCommon.FormulaParser.SYMBOL), eStepCount, oOperator)
        End If

        ' An operator passed down from a function wins; otherwise the first operator among the
        ' children is used, and none leaves the operator Nothing, which reads as "=".
        If Not iOperator Is Nothing Then
            oOperator = iOperator
        Else
            oOperator = GetOperator(iSymbol)
        End If
        ' Operands are the non-operator children, taken positionally by GetOperand.
        oOperand1 = GetOperand(iSymbol, 1)
        oOperand2 = GetOperand(iSymbol, 2)

        Return ToFormulaLine(eStepCount, oOperator, oOperand1, oOperand2)
    End Function

    'helper routine of "ToFormulaLine"
    Private Function ToFormulaLine(ByRef eStepCount As Integer, _
                                 ByVal iOperator As dramevel.bi.et.BExCommon.FormulaParser.TOKEN, _
                                 ByVal iOperand1 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL, _
                                 ByVal iOperand2 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        Dim oFleLi As QDbFormulaLine
        Dim retValue As Boolean = False

        'va(b) = ((a * 2) + b - ((((3 * 4) + (a + (b * 10))) * a) + 6)) )
        'Operator 
        If iOperator Is Nothing Then
            ' Setting Nothing is stored as an empty operator, so an operand without an operator
            ' becomes an assignment step.
            Me.Operator = Nothing
        Else
            Me.Operator = iOperator.TokenSource.Name
        End If
        'Operand 1
        If iOperand1 Is Nothing Then
            Operand1 = Nothing
        ElseIf IsOperand(iOperand1) Then
            ' A simple operand is resolved to its model object; a sub-expression instead becomes a
            ' new helper line.
            Me.Operand1 = ResolveOperandModelObject(iOperand1)
        Else
            eStepCount = eStepCount + 1
            ' The new line adds itself to this line's FormulaLines collection in its constructor,
            ' so all helper lines end up in the same collection as their parent.
            oFleLi = New QDbFormulaLine(eStepCount.ToString("d3"), FormulaLines)
            Operand1 = oFleLi
            retValue = oFleLi.ToFormulaLine(iOperand1, eStepCount)
        End If
        'Operand 2
        If iOperand2 Is Nothing Then
            Operand2 = Nothing
        ElseIf IsOperand(iOperand2) Then
            Me.Operand2 = ResolveOperandModelObject(iOperand2)
        Else
            eStepCount = eStepCount + 1
            oFleLi = New QDbFormulaLine(eStepCount.ToString("d3"), FormulaLines)
            Operand2 = oFleLi
            retValue = oFleLi.ToFormulaLine(iOperand2, eStepCount)
        End If
        ' The result is True whatever the recursive calls returned.
        Return True
    End Function

    'helper routine of "ToFormulaLine"
    Private Function IsOperand(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        Dim retValue As Boolean = False

        ' A symbol counts as a plain operand when it is an OPERAND itself or a FORMULA wrapping
        ' exactly one OPERAND; anything else is built as a helper line.
        If TypeOf iSymbol Is FormulaParser.OPERAND Then
            retValue = True
        ElseIf TypeOf iSymbol Is FormulaParser.FORMULA AndAlso iSymbol.kids.Count = 1 AndAlso _
                TypeOf iSymbol.kids(0) Is FormulaParser.OPERAND Then
            retValue = True
        End If
        Return retValue
    End Function

    'helper routine of "ToFormulaLine"
    Private Function GetOperand(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL, ByVal iOperandNumber As Integer) As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL
        Dim oSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL
        Dim ropOperand1 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Nothing
        Dim ropOperand2 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Nothing
        Dim roprand As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Nothing

        ' The first non-operator child becomes operand 1 and each later one overwrites operand 2,
        ' so with children [a, +, b] the operands are a and b, and with more children operand 2 is
        ' the last of them.
        For Each oSymbol In iSymbol.kids
            If Not IsOperator(oSymbol) Then
                If ropOperand1 Is Nothing Then
                    ropOperand1 = oSymbol
                Else
                    ropOperand2 = oSymbol
                End If
            End If
        Next

        ' Operand numbers other than 1 and 2 return Nothing.
        Select Case iOperandNumber
            Case 1
                roprand = ropOperand1
            Case 2
                roprand = ropOperand2
        End Select
        Return roprand
    End Function

    Private Function IsOperator(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        Dim retValue As Boolean = False
        If TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_1 OrElse _
            TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_2 OrElse _
            TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_3 OrElse _
            TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_4 OrElse _
            TypeOf iSymbol Is FormulaParser.OPERATOR_UNARY Then
            retValue = True
        End If
        Return retValue
    End Function

    'helper routine of "ToFormulaLine"
    Private Function GetOperator(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As dramevel.bi.et.BExCommon.FormulaParser.TOKEN
        Dim ret As dramevel.bi.et.BExCommon.FormulaParser.TOKEN = Nothing
        Dim oSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL

        ' Only the first operator child is taken; any later operators in the same child list are
        ' ignored.
        For Each oSymbol In iSymbol.kids
            If IsOperator(oSymbol) Then
                ret = CType(oSymbol, dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
                Exit For
            End If
        Next
        Return ret
    End Function


    'helper routine of "ToFormulaLine"
    Private Function ResolveOperandModelObject(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As IQDCollectionEntry
        Dim oOpt As dramevel.bi.et.BExCommon.FormulaParser.TOKEN = Nothing
        Dim oObj As IQDDisplayable = Nothing
        Dim oToken As QDbFormulaToken

        ' The token is either the OPERAND itself or the single child of a one-child FORMULA,
        ' matching what IsOperand accepts.
        If TypeOf iSymbol Is FormulaParser.OPERAND Then
            oOpt = CType(iSymbol, dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
        ElseIf TypeOf iSymbol Is FormulaParser.FORMULA AndAlso iSymbol.kids.Count = 1 Then
            oOpt = CType(iSymbol.kids.Item(0), dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
        End If
        ' Only tokens that came from a QDbFormulaToken are resolved; any other source yields
        ' Nothing for the operand.
        If Not oOpt Is Nothing AndAlso TypeOf oOpt.TokenSource Is QDbFormulaToken Then
            oToken = CType(oOpt.TokenSource, QDbFormulaToken)
            If oToken.ModelObject Is Nothing Then
                ' A token without a model object, such as a typed number like "2.5", becomes a new
                ' constant QDbValue made from its raw text.
                oObj = New QDbValue(oOpt.yytext)
            Else
                oObj = oToken.ModelObject
            End If
        End If
        Return oObj
    End Function

    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
        ' Only the two direct operands are tested against iType and added as elements; elements
        ' inside helper lines are not collected by this call.
        If QDgGlobal.TypeChecks.IsType(Operand1, iType) Then
            cElements.Add(CType(Operand1, QDbElement), True)
        End If
        If QDgGlobal.TypeChecks.IsType(Operand2, iType) Then
            cElements.Add(CType(Operand2, QDbElement), True)
        End If
    End Sub

    'PRIVATE FIELDS
    Private mOperand1 As IQDCollectionEntry
    ''' <summary>
    ''' Either operand may be an element, variable, constant, info object or another QDbFormulaLine,
    ''' and Nothing means the operand is absent.
    ''' </summary>
    Private mOperand2 As IQDCollectionEntry
    ''' <summary>
    ''' An empty value here means "=", as mapped by the Operator property.
    ''' </summary>
    Private mOperator As String
    ''' <summary>
    ''' Set from the key string in the constructor; it can later be changed without changing the
    ''' Key.
    ''' </summary>
    Private mStepNumber As Integer
    ''' <summary>
    ''' The collection this line added itself to; helper lines created by ToFormulaLine and HelpLine
    ''' operands read by FromTable both use it.
    ''' </summary>
    Private mFormulaLines As QDcFormulaLine
End Class
