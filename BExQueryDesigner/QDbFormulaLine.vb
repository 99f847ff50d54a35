' Represents one step of a query formula: an operator applied to one or two operands, where an
' operand can itself be another line of the same collection (a help line), so the lines form a
' tree. FromTable reads a stored calculation row and ToTable writes one back. In both, the operand
' flag is derived from the operand's runtime type by OperandFlag, so a row read in is written back
' with matching flags. For the formula editor, ToTokenList flattens the tree into display tokens
' and adds brackets from operator priority. ToFormulaLine rebuilds the tree from a parser symbol
' tree and numbers new help lines with a step counter shared across the recursion. Every line
' registers itself in its owning collection when constructed, and help-line operands are resolved
' by key through that collection.
Imports dramevel.bi.et.common.appl

#Region "Formula Line"
''' -----------------------------------------------------------------------------
''' Project	 : Query
''' Class	 : Model.QDbFormulaLine
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' A Query Designer formula is built up as follows:
''' 
'''                       Formula
'''                          |
'''      1............n   FormulaLines    
'''                          |
'''                    FormulaLine
'''                          |
'''    (FormulaToken) Operand1, Operator, Operand2
''' 
''' A formula is always related to a base object, like a key figure, or a local
''' calculated key figure.
''' 
''' Objects contained in a formula displayed in the formula editor are
''' contained in the model. 
''' Actually a reference to a parmeter in a formula points to predefined
''' objects in either the QDgGlobal.Operators, QDgGlobal.InfoObjects or to the 
''' InfoObjects belonging to the collection of available Characteristics level
''' 1 or Foundation Characteristics.
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
Partial Friend Class QDbFormulaLine
    Inherits QDbModelBase
    ''' <summary>
    ''' Integer step number written to the table; it starts as the conversion of the constructor's
    ''' key string but is kept separately from that key.
    ''' </summary>
    Private mStepNumber As Integer
    ''' <summary>
    ''' Either operand may be null; a null Operand2 marks a single-operand line (an assignment, a
    ''' unary operator or a one-argument function).
    ''' </summary>
    Private mOperand1, mOperand2 As IQDCollectionEntry
    ''' <summary>
    ''' Owning collection, shared with help lines created by ToFormulaLine and searched by key when
    ''' a HelpLine operand is read in FromTable.
    ''' </summary>
    Private mFormulaLines As QDcFormulaLine
    ''' <summary>
    ''' Null means "not set"; the Operator getter then substitutes the "=" operator on first read.
    ''' </summary>
    Private mOperator As QDbFormulaOperator

#Region "Construction"
    ''' <summary>
    ''' The raw string becomes the collection key, while StepNumber holds its integer conversion.
    ''' The line adds itself to iFormulaLines, so the collection must not be null and the line is
    ''' findable by key immediately after construction.
    ''' </summary>
    Sub New(ByVal iStepNumber As String, ByVal iFormulaLines As QDcFormulaLine)
        mStepNumber = QDgEnum.ToInteger(iStepNumber)
        MyBase.Key = iStepNumber
        mFormulaLines = iFormulaLines
        iFormulaLines.Add(Me)
    End Sub
#End Region

#Region "Disposing / Clearing"
    ''' <summary>
    ''' Only the operands are dropped; operator, step number and collection membership stay as they
    ''' are.
    ''' </summary>
    Public Sub Clear()
        mOperand1 = Nothing
        mOperand2 = Nothing
    End Sub
#End Region

#Region "Properties"
#Region "Operands"
    Public Property Operand1() As IQDCollectionEntry
        Get
            Return mOperand1
        End Get
        Set(ByVal Value As IQDCollectionEntry)
            mOperand1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Computed from the operand's current type on every read, never stored, so it follows any
    ''' reassignment of Operand1.
    ''' </summary>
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
#End Region
    ''' <summary>
    ''' ToFormulaLine sets the operator to Nothing when the parser gave none; the next read then
    ''' resolves to "=". Code such as ToTokenList and Complexity can therefore read Operator.Key
    ''' without a null check, as long as the operator table contains "=".
    ''' </summary>
    Public Property [Operator]() As QDbFormulaOperator
        Get
            If mOperator Is Nothing Then
                mOperator = QDbFormula.Operators("=")
            End If
            Return mOperator
        End Get
        Set(ByVal Value As QDbFormulaOperator)
            mOperator = Value
        End Set
    End Property
    ''' <summary>
    ''' Changing this alters the number written by ToTable but not the collection key given at
    ''' construction, so key and step number can then differ.
    ''' </summary>
    Public Property StepNumber() As Int32
        Get
            Return mStepNumber
        End Get
        Set(ByVal Value As Int32)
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

#End Region

#Region "Translation"
    ''' <summary>
    ''' The operator is resolved first, then the operands. Operand1 falls back to an error token
    ''' even for a Nil flag, so it is never left null after this call, while Operand2 stays null for
    ''' a Nil flag. A HelpLine operand is found only if the referenced line is already in
    ''' FormulaLines when this row is read.
    ''' </summary>
    Friend Sub FromTable(ByVal isCalc As dramevel.bi.et.Communication.RZX0.RSZ_X_CALC, ByVal iElements As QDcElement)
        Me.Operator = QDbFormula.Operators.Item(isCalc.OPERA)
        Me.Operand1 = CreateValue(QDgEnum.ToOperandFlag(isCalc.O1FLG), isCalc.OPER1, iElements)
        If Me.Operand1 Is Nothing Then Operand1 = New QDbFormulaTokenError(isCalc.OPER1, QDgEnum.ToOperandFlag(isCalc.O1FLG))
        Me.Operand2 = CreateValue(QDgEnum.ToOperandFlag(isCalc.O2FLG), isCalc.OPER2, iElements)
    End Sub
    ''' <summary>
    ''' Resolves one stored operand (flag plus raw value) to a model object; any non-Nil flag that
    ''' cannot be resolved still yields a result, as an error token.
    ''' </summary>
    Private Function CreateValue(ByVal iValueFlag As QDeOperandFlag, ByVal iValue As String, _
                                 ByVal iElements As QDcElement) As IQDCollectionEntry
        Dim lResult As IQDCollectionEntry = Nothing
        Dim lTryLoad As Boolean = False
        Select Case iValueFlag
            Case QDeOperandFlag.Nil

            ' Element lookup first. The fallback load is tried only for 25-character values, and a
            ' loaded element is added to iElements so later lines referring to it find it
            ' directly.
            Case QDeOperandFlag.BaseKeyfigure, QDeOperandFlag.Formula
                lResult = iElements(iValue)
                ' If formula refers to an element which is for unknown reasons
                ' not in the TEMBX, we try to load it from the DB, if its a valid
                ' (local calculated) key figure.
                If lResult Is Nothing AndAlso _
                    iValue.Length = 25 Then
                    Dim lElement As QDbElement = _
                    QDbElement.Load(QDeElementType.Nil, "", iValue, _
                    "")
                    If Not lElement Is Nothing Then
                        iElements.Add(lElement, True)
                        lResult = lElement
                    End If
                End If
            ' Variables missing from the element list are created from their identifier and added
            ' to iElements, so a second reference to the same variable resolves through the list.
            Case QDeOperandFlag.Variable
                lResult = iElements(iValue)
                ' Model 2.0
                ' Sometimes the referenced variable is not ' in the component
                ' lit of the template, but sometimes this ' reference is used
                ' in IT variable subsitutions (e.g. CEL0391). Since we want to
                ' avoid the error message, we try to create the variable from a
                ' GUID, like in QDiDePre.ItemVariableGet().
                If lResult Is Nothing Then
                    lResult = QDbVariable.GetVariableFromUid(iValue, "0")
                    If Not lResult Is Nothing Then iElements.Add(CType(lResult, QDbVariable), True)
                End If
            ' Help lines are looked up by key in this line's collection; a line constructed later
            ' is not visible here and ends as an error token.
            Case QDeOperandFlag.HelpLine
                lResult = Me.FormulaLines(iValue)

            ' Constants are kept as a value object holding the raw string, without parsing it
            ' here.
            Case QDeOperandFlag.Constant
                lResult = New QDbValue(iValue)

            Case QDeOperandFlag.InfoObject
                lResult = QDgGlobal.InfoObjects(iValue)
            ' An unrecognised flag is traced and then turned into an error token below rather than
            ' stopping the read.
            Case Else
                Log.Trace.Fail(QDgGlobal.DisplayClassAndMethod & "- Unknown O1FLG", "")
        End Select
        ' Sometimes Setups may carry old O1FLg which no longer exists, e.g. CEL0927
        ' Therefore, if an operand type could not be resolved, we create an error
        ' operand in the model. The parsing method should process such a model object.
        If lResult Is Nothing AndAlso iValueFlag <> QDeOperandFlag.Nil Then lResult = _
        New QDbFormulaTokenError(iValue, iValueFlag)
        ' Null is returned only for the Nil flag. Error tokens keep both the raw value and the
        ' original flag, and GetValue and OperandFlag return exactly those, so ToTable writes an
        ' unresolved operand back unchanged.
        Return lResult

    End Function
    ''' <summary>
    ''' Fills one calculation row from this line. Operand flags are recomputed from operand types
    ''' rather than stored, and the function always returns True.
    ''' </summary>
    Friend Function ToTable(ByVal isCalc As dramevel.bi.et.Communication.RZX0.RSZ_X_CALC, _
                            ByVal iToTableInfo As QDbCopyInfo) As Boolean
        isCalc.STEPNR = QDgEnum.ToAbap(Me.StepNumber, 3)
        isCalc.OPERA = Me.Operator.Key
        isCalc.OPER1 = GetValue(Me.Operand1, iToTableInfo)
        isCalc.O1FLG = QDgEnum.ToAbap(Me.Operand1Flag)
        isCalc.OPER2 = GetValue(Me.Operand2, iToTableInfo)
        isCalc.O2FLG = QDgEnum.ToAbap(Me.Operand2Flag)
        Return True
    End Function
    ''' <summary>
    ''' Elements go through the global conversion, which receives the copy info; error tokens return
    ''' their stored raw value; everything else falls back to its key, with "" for a null operand.
    ''' </summary>
    Private Function GetValue(ByVal iValue As IQDCollectionEntry, _
                              ByVal iToTableInfo As QDbCopyInfo) As String
        Dim lResult As String = ""
        If TypeOf iValue Is QDbElement Then
            lResult = QDgGlobal.GetValue(CType(iValue, QDbElement), iToTableInfo)
        ElseIf TypeOf iValue Is QDbFormulaTokenError Then
            lResult = CType(iValue, QDbFormulaTokenError).mValue
        Else
            lResult = GetValue(iValue)
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' Plain key of the operand, or an empty string for null; used for table values, Parse and
    ''' debug output.
    ''' </summary>
    Private Function GetValue(ByVal iValue As IQDCollectionEntry) _
        As String
        Dim lResult As String = ""
        If Not iValue Is Nothing Then
            lResult = iValue.Key
        End If
        Return (lResult)
    End Function
#End Region

#Region "Complexity"
    ''' <summary>
    ''' Single-operand lines take the operand's complexity. Assignment then survives only if the
    ''' operator is "=" and Operand1 is an InfoObject; any other operator or operand type turns it
    ''' into BasicOperands. Example: NODIM on a key figure evaluates the constant "1" instead,
    ''' giving Assignment with an empty aggregation, and then becomes BasicOperands because the
    ''' operator is not "=".
    ''' </summary>
    Public Function Complexity(ByRef eAggregation As QDsAggregation) _
        As QDeFormulaComplexity
        ' The pure assignment is analyzed because we don't need it's aggregation.
        ' (Even if it says ForEach, it is still independent from characteristics)
        ' The general complexity is analyzed for this reason.
        Dim lAggregation1 As QDsAggregation = Nothing
        ' Operand aggregations are filled ByRef by OperandComplexity and then compared; they are
        ' only needed in the two-operand branch.
        Dim lAggregation2 As QDsAggregation = Nothing
        ' Reset first; eAggregation keeps its reset value unless a single operand reports one or
        ' both operands agree on the same aggregation.
        eAggregation = QDsAggregation.Empty()
        Dim lResult As QDeFormulaComplexity
        If Me.Operand2 Is Nothing Then
            ' In case operator = NODIM, we want to make ABAP return unique values and
            ' thus we set the result line to 1.
            If Me.Operator.Key = "NODIM" Then
                lResult = OperandComplexity(New QDbValue("1"), eAggregation)
            Else
                lResult = OperandComplexity(Me.Operand1, eAggregation)
            End If
            If Me.Operator.Key <> "=" And lResult = QDeFormulaComplexity.Assignment Then
                lResult = QDeFormulaComplexity.BasicOperands
            End If
            If lResult = QDeFormulaComplexity.Assignment And _
            Not TypeOf Me.Operand1 Is QDbInfoObject Then
                lResult = QDeFormulaComplexity.BasicOperands
            End If
        Else
            ' Both operands are analysed independently before their aggregations are reconciled
            ' below.
            Dim lComplexity1 As QDeFormulaComplexity = OperandComplexity(Me.Operand1, lAggregation1)
            Dim lComplexity2 As QDeFormulaComplexity = OperandComplexity(Me.Operand2, lAggregation2)
            ' Constants return an "empty" complexity. If one operand contains an
            ' empty complexity, we use the Complexity of the second operand.
            If lAggregation1.General = QDeAggregationType.Nil Then
                ' When one side has a Nil general aggregation it takes the other side's, so an
                ' operand without aggregation does not by itself make the line Complex.
                lAggregation1 = lAggregation2
            ElseIf lAggregation2.General = QDeAggregationType.Nil Then
                lAggregation2 = lAggregation1
            End If
            ' In case both operands consist of multiple objects the result is defined not globally
            ' but this is taken over from the left operand.
            If lComplexity1 = QDeFormulaComplexity.Complex Or lComplexity2 = QDeFormulaComplexity.Complex Or _
            lAggregation1.General = QDeAggregationType.None Then
                ' Complex wins if either side is Complex or the left side's general aggregation is
                ' None; otherwise equal aggregations give BasicOperands and pass that aggregation
                ' up, and different ones give Complex.
                lResult = QDeFormulaComplexity.Complex
            Else
                If lAggregation1.Equals(lAggregation2) Then
                    lResult = QDeFormulaComplexity.BasicOperands
                    eAggregation = lAggregation1
                Else
                    lResult = QDeFormulaComplexity.Complex
                End If
            End If

        End If
        Return lResult
    End Function
    ''' <summary>
    ''' Maps an operand's runtime type to the flag stored in the table. Reusable elements report
    ''' Formula and other elements BaseKeyfigure. The error-token test must come before the general
    ''' token test, because an error token is also a formula token (this class assigns it to a token
    ''' variable) and would otherwise be reported as Token. Unknown types are traced and return the
    ''' enum's default value.
    ''' </summary>
    Public Shared Function OperandFlag(ByVal iOperand As IQDCollectionEntry) As QDeOperandFlag
        ' Model 2.0 - this method replaces "FormulaFlags" in QDgGlobal. It assumes,
        ' that only objects referred to by a FormulaLine can query
        ' for the type.
        If iOperand Is Nothing Then
            Return QDeOperandFlag.Nil
        ElseIf TypeOf iOperand Is QDbVariable Then
            Return QDeOperandFlag.Variable
        ElseIf TypeOf iOperand Is QDbElement Then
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
        ElseIf TypeOf iOperand Is QDbFormulaTokenError Then
            Return CType(iOperand, QDbFormulaTokenError).mValueFlag
        ElseIf TypeOf iOperand Is QDbFormulaToken Then
            Return QDeOperandFlag.Token
        ElseIf TypeOf iOperand Is QDbFormulaOperator Then
            Return QDeOperandFlag.Operator
        Else
            Log.Trace.Fail(QDgGlobal.DisplayClassAndMethod & "- Unknown operand type in Formula", "")
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Classifies a single operand and reports its aggregation through eAggregation, which always
    ''' starts empty. Key figures report their own aggregation; variables, help lines and constants
    ''' report Assignment with an empty aggregation. Any other operand type falls through with the
    ''' result's default value.
    ''' </summary>
    Private Function OperandComplexity(ByVal iOperand As IQDCollectionEntry, _
                                       ByRef eAggregation As QDsAggregation) _
        As QDeFormulaComplexity
        eAggregation = QDsAggregation.Empty()
        Dim lResult As QDeFormulaComplexity
        Dim lKeyfigure As QDbKeyFigure
        If iOperand Is Nothing Then
            lResult = QDeFormulaComplexity.Nil
        ElseIf TypeOf iOperand Is QDbKeyFigure Then
            lResult = QDeFormulaComplexity.Assignment
            lKeyfigure = CType(iOperand, QDbKeyFigure)
            eAggregation = lKeyfigure.Aggregation
        ElseIf TypeOf iOperand Is QDbVariable Or TypeOf iOperand Is QDbFormulaLine Then
            lResult = QDeFormulaComplexity.Assignment
            ' Variable is already highest aggregation
            eAggregation = QDsAggregation.Empty()
        ElseIf TypeOf iOperand Is QDbFormula Then
            ' The nested formula's Complexity call is kept for the aggregation it writes into
            ' eAggregation; its returned complexity is then replaced by BasicOperands on the next
            ' line.
            lResult = CType(iOperand, QDbFormula).Complexity(eAggregation)
            ' A RKF calculated in the Formula Editor has always physical data.
            ' Therefore it may contain complex formulas in SAPRL, but we look at it
            ' like a basic operand.
            lResult = QDeFormulaComplexity.BasicOperands
        ElseIf TypeOf iOperand Is QDbValue Then
            ' Can be lowest aggregation, "empty" aggregation causes formula complexity to return BasicOperands
            lResult = QDeFormulaComplexity.Assignment
            ' The aggregation of a constant is "empty".
            eAggregation = QDsAggregation.Empty()
        End If
        Return lResult
    End Function

#End Region

#Region "Parse"
    ''' <summary>
    ''' Builds a bracketed text form recursively: help lines expand inline, objects with debug
    ''' support show their debug text, and anything else shows its key. Example, for operands shown
    ''' by key: a line "*" whose Operand1 is the help line "x + y" and whose Operand2 is z yields "(
    ''' ( x + y ) * z )". A null Operand2 adds empty text after the operator.
    ''' </summary>
    Public Function Parse() As String
        Dim lParseString As String = "( "
        If TypeOf Me.Operand1 Is QDbFormulaLine Then
            lParseString &= (CType(Me.Operand1, QDbFormulaLine).Parse)
        ElseIf TypeOf Me.Operand1 Is IQDDebugSupport Then
            lParseString &= (CType(Me.Operand1, IQDDebugSupport)._Debug)
        Else
            lParseString &= (GetValue(Me.Operand1))
        End If
        lParseString += (" " & Me.Operator.Key & " ")
        If TypeOf Me.Operand2 Is QDbFormulaLine Then
            lParseString &= (CType(Me.Operand2, QDbFormulaLine).Parse)
        ElseIf TypeOf Me.Operand2 Is IQDDebugSupport Then
            lParseString &= (CType(Me.Operand2, IQDDebugSupport)._Debug)
        Else
            lParseString &= (GetValue(Me.Operand2))
        End If
        lParseString &= " )"
        Return lParseString
    End Function
    ''' <summary>
    ''' Checks only the two direct operands; help lines are not searched.
    ''' </summary>
    Public Function ContainsSelectionReference() As Boolean
        Return TypeOf Me.Operand1 Is QDbSelection Or TypeOf Me.Operand2 Is QDbSelection
    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' A formula line reports no dependency collection.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' The property name is used as the result variable, starting False. Operand2 is consulted only
    ''' when Operand1 is not a selection or is not a key figure.
    ''' </summary>
    Public ReadOnly Property IsKeyfigure() As Boolean
        Get
            If TypeOf Me.Operand1 Is QDbSelection Then
                IsKeyfigure = CType(Me.Operand1, QDbSelection).IsKeyfigure
            End If
            If Not IsKeyfigure AndAlso _
            TypeOf Me.Operand2 Is QDbSelection Then
                IsKeyfigure = CType(Me.Operand2, QDbSelection).IsKeyfigure
            End If
            Return IsKeyfigure
        End Get
    End Property
    ''' <summary>
    ''' Shadows the base Key so that, through this type, the key is read-only; only the constructor
    ''' sets it, through MyBase.
    ''' </summary>
    Public Shadows ReadOnly Property Key() As String
        Get
            Return MyBase.Key
        End Get
    End Property
    ''' <summary>
    ''' The placeholders are reordered so each operand shows as flag_value, giving "FLI: step,
    ''' flag1_value1 operator flag2_value2"; the operator appears through its string conversion.
    ''' </summary>
    Public Overrides ReadOnly Property _Debug() As String
        Get
            Return String.Format("FLI: {0}, {4}_{1} {2} {5}_{3}", _
                                 Me.StepNumber, Me.GetValue(Me.Operand1), Me.Operator, _
                                 Me.GetValue(Me.Operand2), QDgEnum.ToAbap(Me.Operand1Flag), _
                                 QDgEnum.ToAbap(Me.Operand2Flag))
        End Get
    End Property
    ''' <summary>
    ''' The node text holds only the two operand values separated by a space; the operator is not
    ''' shown.
    ''' </summary>
    Protected Overrides Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)
        Dim lNewNode As New QDbProtocolNode(Me.GetValue(Me.Operand1) & " " & Me.GetValue(Me.Operand2))
        iParent.Nodes.Add(lNewNode)
    End Sub
#End Region

#Region "Transient"
#Region "To Display - Presentation Elements"

    ''' <summary>
    ''' Appends this line's display tokens to eTokenList. Each visible token gets Tokens set to the
    ''' list it joins and is followed by an empty token. For operators other than "=", the layout
    ''' is: a function name with "(", then Operand1 (only on a two-operand line), then a comma for
    ''' two-parameter functions or the operator token itself, then the remaining operand, then ")"
    ''' when brackets or a function were opened. For a single-operand non-function line, the
    ''' operator therefore comes first, as a prefix.
    ''' </summary>
    Public Function ToTokenList(ByRef eTokenList As QDcFormulaToken, _
                                Optional ByVal iPreviousOperator As QDbFormulaOperator = Nothing, _
                                Optional ByVal iIsFirstOperand As Boolean = False) As Boolean
        Dim lResult As Boolean = True
        Dim lAddBrackets As Boolean = False
        Dim lToken As QDbFormulaToken = Nothing
        Dim lTokenEmpty As QDbFormulaTokenEmpty = Nothing
        ' With "=" no operator token is written; only Operand1 is emitted, and a nested help line
        ' is expanded without a parent operator, so it gets no brackets from this line.
        If Me.Operator.Key <> "=" Then
            If Me.Operator.IsFunction Then
                lToken = New QDbFormulaToken(Me.Operator)
                lToken.Tokens = eTokenList
                eTokenList.Add(lToken)
                lTokenEmpty = New QDbFormulaTokenEmpty()
                lTokenEmpty.Tokens = eTokenList
                eTokenList.Add(lTokenEmpty)
                lToken = New QDbFormulaTokenBracketOpen
                lToken.Tokens = eTokenList
                eTokenList.Add(lToken)
                lTokenEmpty = New QDbFormulaTokenEmpty()
                lTokenEmpty.Tokens = eTokenList
                eTokenList.Add(lTokenEmpty)
            End If
            If Not iPreviousOperator Is Nothing AndAlso _
            Not Me.Operator.IsFunction Then
                ' Brackets are added only when this line is nested under another, non-function
                ' operator. They are added when this operator's Priority is lower than the
                ' parent's (for example 1 under 2). They are also added at equal priority when
                ' this line is the right operand of a non-associative parent, or when the
                ' operator's name is found in the listed comparison and logical operator string.
                lAddBrackets = Me.Operator.Priority < iPreviousOperator.Priority OrElse _
                    (Me.Operator.Priority = iPreviousOperator.Priority AndAlso _
                    Not iIsFirstOperand AndAlso _
                    Not iPreviousOperator.Associative) OrElse _
                    ";==;>=;<=;<>;AND;OR;NOT;XOR".IndexOf(Me.Operator.Name) > 0
            End If
            If lAddBrackets Then
                lToken = New QDbFormulaTokenBracketOpen()
                lToken.Tokens = eTokenList
                eTokenList.Add(lToken)
                lTokenEmpty = New QDbFormulaTokenEmpty()
                lTokenEmpty.Tokens = eTokenList
                eTokenList.Add(lTokenEmpty)
            End If
            If Not Me.Operand2 Is Nothing Then
                ' On a two-operand line Operand1 is written before the operator; a nested help
                ' line there is marked as the first operand for the equal-priority rule above.
                lResult = ToTokenList(Me.Operator, Me.Operand1, True, eTokenList) _
                Or lResult
            End If
            If Me.Operator.IsFunction Then
                ' Only two-parameter functions separate their arguments with a comma; a
                ' one-parameter function goes straight to its argument.
                If Me.Operator.ParamCount = 2 Then
                    lToken = New QDbFormulaTokenComma
                    lToken.Tokens = eTokenList
                    eTokenList.Add(lToken)
                    lTokenEmpty = New QDbFormulaTokenEmpty()
                    lTokenEmpty.Tokens = eTokenList
                    eTokenList.Add(lTokenEmpty)
                End If
            Else
                lToken = New QDbFormulaToken(Me.Operator)
                lToken.Tokens = eTokenList
                eTokenList.Add(lToken)
                lTokenEmpty = New QDbFormulaTokenEmpty()
                lTokenEmpty.Tokens = eTokenList
                eTokenList.Add(lTokenEmpty)
            End If
            If Me.Operand2 Is Nothing Then
                ' Operand1 represents the only value
                If TypeOf Me.Operand1 Is QDbFormulaLine Then
                    ' A single-operand help line is expanded with this operator as its parent and
                    ' is not flagged as the first operand.
                    lResult = CType(Me.Operand1, QDbFormulaLine).ToTokenList(eTokenList, Me.Operator)
                Else
                    If TypeOf Me.Operand1 Is QDbFormulaTokenError Then
                        ' Error tokens are inserted as they are, so their stored raw value and
                        ' flag appear in the editor.
                        lToken = CType(Me.Operand1, QDbFormulaTokenError)
                    Else
                        lToken = New QDbFormulaToken(CType(Me.Operand1, IQDDisplayable))
                    End If
                    lToken.Tokens = eTokenList
                    eTokenList.Add(lToken)
                    lTokenEmpty = New QDbFormulaTokenEmpty()
                    lTokenEmpty.Tokens = eTokenList
                    eTokenList.Add(lTokenEmpty)
                End If
            Else    'If Not Me.Operand2 Is Nothing 
                ' Does maybe now add Comma and Empty
                If Me.Operator.ParamCount = 2 Then
                    ' Operand2 is emitted only when the operator's ParamCount is 2.
                    lResult = ToTokenList(Me.Operator, Me.Operand2, False, eTokenList)
                End If
            End If
            ' The closing bracket pairs with either the priority bracket or the function's opening
            ' bracket; both are never opened for the same line, since priority brackets are
            ' skipped for functions.
            If lAddBrackets OrElse Me.Operator.IsFunction Then
                lToken = New QDbFormulaTokenBracketClose()
                lToken.Tokens = eTokenList
                eTokenList.Add(lToken)
                lTokenEmpty = New QDbFormulaTokenEmpty()
                lTokenEmpty.Tokens = eTokenList
                eTokenList.Add(lTokenEmpty)
            End If
        Else
            If TypeOf Me.Operand1 Is QDbFormulaLine Then
                lResult = CType(Me.Operand1, QDbFormulaLine).ToTokenList(eTokenList)
            Else
                lToken = New QDbFormulaToken(CType(Me.Operand1, IQDDisplayable))
                lToken.Tokens = eTokenList
                eTokenList.Add(lToken)
                lTokenEmpty = New QDbFormulaTokenEmpty()
                lTokenEmpty.Tokens = eTokenList
                eTokenList.Add(lTokenEmpty)
            End If
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' Writes one operand. Help lines recurse with the parent operator and position, error tokens
    ''' are inserted as they are, and other operands must implement IQDDisplayable, because the
    ''' interface cast fails otherwise. The function always returns True.
    ''' </summary>
    Private Function ToTokenList(ByVal iOperator As QDbFormulaOperator, _
                                     ByVal iOperand As IQDCollectionEntry, _
                                     ByVal iIsFirstOperand As Boolean, _
                                     ByRef eTokenList As QDcFormulaToken) As Boolean
        Dim lToken As QDbFormulaToken
        If TypeOf iOperand Is QDbFormulaLine Then
            Return CType(iOperand, QDbFormulaLine).ToTokenList(eTokenList, iOperator, iIsFirstOperand)
        End If
        Dim lTokenEmpty As QDbFormulaTokenEmpty
        Dim lDisplayable As IQDDisplayable = CType(iOperand, IQDDisplayable)
        ' A constant is split into one token per character, and a single empty token follows the
        ' whole number rather than each digit. Example: text "-7.4" yields tokens "-", "7", a
        ' decimal-separator token and "4", followed by the empty token created before the loop.
        If TypeOf iOperand Is QDbValue Then
            Dim lSubToken As IQDNamedObject
            lTokenEmpty = New QDbFormulaTokenEmpty
            lTokenEmpty.Tokens = eTokenList
            Dim lDigit As Char
            ' In order to display the decimal separator instead of the point, we have
            ' to create a separate token for this character.
            For Each lDigit In lDisplayable.Text.ToCharArray
                If CType(lDigit, String) = "." Then
                    lToken = New QDbFormulaTokenDecimalSeparator
                    lToken.Tokens = eTokenList
                    eTokenList.Add(lToken)

                Else
                    lSubToken = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, lDigit.ToString, _
                                    CType(QDmMetaBase.MetaFormula, QDbCharacteristic))
                    lToken = New QDbFormulaToken(CType(lSubToken, IQDDisplayable))
                    lToken.Tokens = eTokenList
                    eTokenList.Add(lToken)
                End If
            Next
            eTokenList.Add(lTokenEmpty)
        Else
            If TypeOf lDisplayable Is QDbFormulaTokenError Then
                lToken = CType(lDisplayable, QDbFormulaTokenError)
            Else
                lToken = New QDbFormulaToken(lDisplayable)
            End If
            lToken.Tokens = eTokenList
            eTokenList.Add(lToken)
            lTokenEmpty = New QDbFormulaTokenEmpty()
            lTokenEmpty.Tokens = eTokenList
            eTokenList.Add(lTokenEmpty)
        End If
        Return True
    End Function
#End Region

#Region "From Display - read from presentation elements"
    ''' <summary>
    ''' Starts numbering at 1, so the first help line created gets key "002": the counter is
    ''' incremented to 2 and formatted with "d3".
    ''' </summary>
    Public Function ToFormulaLine(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        ' Step count may be != 0 if we are called from QDbBaseObject.SaveDataUpdate(), because
        ' in this case, we process an array of formulas.
        Return Me.ToFormulaLine(iSymbol, 1)
    End Function
    ''' <summary>
    ''' Unwraps wrapper symbols before building the line. If the first child is an opening bracket,
    ''' processing continues with the second child and keeps the operator. If the first child is a
    ''' function token with more than two children, that function becomes the operator and
    ''' processing continues with the third child. Otherwise the operator passed in wins over the
    ''' first operator child, and the first two non-operator children become the operands.
    ''' </summary>
    Private Function ToFormulaLine(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL, _
                                   ByRef eStepCount As Int32, _
                                   Optional ByVal iOperator As dramevel.bi.et.BExCommon.FormulaParser.TOKEN = Nothing) As Boolean
        Dim lOperator As dramevel.bi.et.BExCommon.FormulaParser.TOKEN = iOperator
        If iSymbol.kids.Count > 1 AndAlso _
        TypeOf iSymbol.kids(0) Is FormulaParser.OPENING_BRACKET Then
            ' Extract braces
            Return Me.ToFormulaLine(CType(iSymbol.kids(1), dramevel.bi.et.BExCommon.FormulaParser.SYMBOL), _
                                    eStepCount, lOperator)
        ElseIf iSymbol.kids.Count > 2 AndAlso _
        TypeOf iSymbol.kids(0) Is FormulaParser.FUNCTION Then
            lOperator = CType(iSymbol.kids(0), dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
            Return Me.ToFormulaLine(CType(iSymbol.kids(2), dramevel.bi.et.BExCommon.FormulaParser.SYMBOL), _
                                    eStepCount, lOperator)
        End If
        If Not iOperator Is Nothing Then
            lOperator = iOperator
        Else
            lOperator = Me.GetOperator(iSymbol)
        End If
        Dim lOperand1 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Me.GetOperand(iSymbol, 1)
        Dim lOperand2 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Me.GetOperand(iSymbol, 2)
        Return Me.ToFormulaLine(eStepCount, lOperator, lOperand1, lOperand2)
    End Function
    ''' <summary>
    ''' Fills this line from an operator and up to two operand symbols; eStepCount is shared ByRef
    ''' through the whole recursion, so help-line keys are unique within one call. Simple operands
    ''' are resolved to model objects. Complex ones get a new help line that is numbered and
    ''' registered before its own subtree is processed, so numbering is pre-order. Example: for
    ''' "(a+b)*(c-d)" starting at 1, the left help line is "002" and the right one "003". The
    ''' function always returns True.
    ''' </summary>
    Private Function ToFormulaLine(ByRef eStepCount As Int32, _
                                   ByVal iOperator As dramevel.bi.et.BExCommon.FormulaParser.TOKEN, _
                                   ByVal iOperand1 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL, _
                                   ByVal iOperand2 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        Dim lFormulaLine As QDbFormulaLine
        Dim lHelpLinesCreated As Boolean = False
        ' Set Operator - may be nothing in case operator was implicitely given in iSymbol
        If iOperator Is Nothing Then
            ' A null operator is stored as null and read back as "=" through the Operator getter.
            Me.Operator = Nothing
        Else
            Me.Operator = QDbFormula.Operators.Item(iOperator.TokenSource.Name)
        End If
        ' Set Operand1
        If iOperand1 Is Nothing Then
            Me.Operand1 = Nothing
        ElseIf Me.IsOperand(iOperand1) Then
            Me.Operand1 = Me.ResolveOperandModelObject(iOperand1)
        Else
            eStepCount += 1
            lFormulaLine = New QDbFormulaLine(eStepCount.ToString("d3"), _
                                              Me.FormulaLines)
            Me.Operand1 = lFormulaLine
            lHelpLinesCreated = lFormulaLine.ToFormulaLine(iOperand1, eStepCount)
        End If
        ' Set Operand2
        If iOperand2 Is Nothing Then
            Me.Operand2 = Nothing
        ElseIf Me.IsOperand(iOperand2) Then
            Me.Operand2 = Me.ResolveOperandModelObject(iOperand2)
        Else
            eStepCount += 1
            lFormulaLine = New QDbFormulaLine(eStepCount.ToString("d3"), _
                                              Me.FormulaLines)
            Me.Operand2 = lFormulaLine
            lHelpLinesCreated = lFormulaLine.ToFormulaLine(iOperand2, eStepCount)
        End If
        Return True
    End Function
    ''' <summary>
    ''' True for a bare operand token, or for a formula symbol whose only child is an operand token;
    ''' anything else must become a help line.
    ''' </summary>
    Private Function IsOperand(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        Dim lResult As Boolean = False
        If TypeOf iSymbol Is FormulaParser.OPERAND Then
            ' if iSymbol is already an operand, return it
            lResult = True
        ElseIf TypeOf iSymbol Is FormulaParser.FORMULA AndAlso _
        iSymbol.kids.Count = 1 AndAlso _
        TypeOf iSymbol.kids(0) Is FormulaParser.OPERAND Then
            ' If symbol is formula (which is not allowed in this method), maybe it
            ' still contains only one operand. Then we can treat it like an operand.
            lResult = True
        Else
            ' Symbol is complex formula and must be resolved to help line
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' Scans the children in order, skipping operator symbols. The first remaining child is operand
    ''' 1, and every later one overwrites operand 2, so with three such children the last wins.
    ''' Numbers other than 1 or 2 return Nothing, and a single remaining child leaves operand 2
    ''' Nothing.
    ''' </summary>
    Private Function GetOperand(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL, _
                                ByVal iOperandNumber As Int32) As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL
        Dim lSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL
        Dim lOperand1 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Nothing
        Dim lOperand2 As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Nothing
        Dim lResult As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL = Nothing
        For Each lSymbol In iSymbol.kids
            If Not Me.IsOperator(lSymbol) Then
                If lOperand1 Is Nothing Then
                    lOperand1 = lSymbol
                Else
                    lOperand2 = lSymbol
                End If
            End If
        Next
        Select Case iOperandNumber
            Case 1
                lResult = lOperand1
            Case 2
                lResult = lOperand2
        End Select
        Return lResult
    End Function
    ''' <summary>
    ''' Only the four priority operator classes and the unary operator class count as operators;
    ''' brackets and function tokens do not.
    ''' </summary>
    Private Function IsOperator(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As Boolean
        Dim lResult As Boolean = False
        If TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_1 OrElse _
        TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_2 OrElse _
        TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_3 OrElse _
        TypeOf iSymbol Is FormulaParser.OPERATOR_PRIO_4 OrElse _
        TypeOf iSymbol Is FormulaParser.OPERATOR_UNARY Then
            lResult = True
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' Returns the first operator child, or Nothing if there is none; ToFormulaLine then leaves the
    ''' line's operator to default to "=".
    ''' </summary>
    Private Function GetOperator(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As dramevel.bi.et.BExCommon.FormulaParser.TOKEN
        Dim lSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL
        For Each lSymbol In iSymbol.kids
            If Me.IsOperator(lSymbol) Then
                Return CType(lSymbol, dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Reads the operand token, either directly or from a single-child formula. If its source is a
    ''' formula token without a model object, the token's raw text becomes a constant value;
    ''' otherwise that model object is returned. When the source is not a formula token, Nothing is
    ''' returned and the operand stays null.
    ''' </summary>
    Private Function ResolveOperandModelObject(ByVal iSymbol As dramevel.bi.et.BExCommon.FormulaParser.SYMBOL) As IQDCollectionEntry
        Dim lToken As dramevel.bi.et.BExCommon.FormulaParser.TOKEN = Nothing
        Dim lModelObject As QDbFormulaToken
        Dim lOperand As IQDDisplayable = Nothing
        If TypeOf iSymbol Is FormulaParser.OPERAND Then
            lToken = CType(iSymbol, dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
        ElseIf TypeOf iSymbol Is FormulaParser.FORMULA AndAlso _
        iSymbol.kids.Count = 1 Then
            lToken = CType(iSymbol.kids(0), dramevel.bi.et.BExCommon.FormulaParser.TOKEN)
        End If
        ' Operand may represent constant like:  ; -7.4; Z0400000000000000000000001;
        ' In this case, there is no QDbFormulaToken in token.tokensource.
        If Not lToken Is Nothing AndAlso _
        TypeOf lToken.TokenSource Is QDbFormulaToken Then
            lModelObject = CType(lToken.TokenSource, QDbFormulaToken)
            If lModelObject.ModelObject Is Nothing Then
                ' Constant
                lOperand = New QDbValue(lToken.yytext)
            Else
                lOperand = lModelObject.ModelObject
            End If
        End If
        Return CType(lOperand, IQDCollectionEntry)
    End Function

#End Region

#End Region

#Region "Elements"

    ''' <summary>
    ''' Adds each direct operand that passes the type check to cElements as an element; help lines
    ''' are not searched, so elements used only inside nested lines are not collected here.
    ''' </summary>
    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As System.Type = Nothing)
        If QDgGlobal.TypeChecks.IsType(Me.Operand1, iType, True) Then
            cElements.Add(CType(Me.Operand1, QDbElement), True)
        End If
        If QDgGlobal.TypeChecks.IsType(Me.Operand2, iType, True) Then
            cElements.Add(CType(Me.Operand2, QDbElement), True)
        End If
    End Sub

#End Region

End Class
#End Region

