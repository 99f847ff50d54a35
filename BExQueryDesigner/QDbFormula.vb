Option Explicit On
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports System.Math
Imports dramevel.bi.et.BExCommon.FormulaParser

''' <summary>
''' Base for formulas with two representations: parsed FormulaLines and editable Tokens. IsCorrect
''' decides which one is written by ToTable and searched for used elements.
''' </summary>
Friend MustInherit Class QDbFormula
    Inherits QDbElement
    Implements IQDPropertyProvider
    Implements IQDPropertiesKeyfigure

#Region " Operators "

    ''' <summary>
    ''' Shared by all formulas; once loaded it is never reloaded.
    ''' </summary>
    Private Shared sOperator As QDcFormulaOperator

    ''' <summary>
    ''' Readonly list of available operators
    ''' </summary>
    Shared ReadOnly Property Operators() As QDcFormulaOperator
        Get
            If sOperator Is Nothing Then LoadOperators()
            Return sOperator
        End Get
    End Property

    ''' <summary>
    ''' Fills the shared operator list once. The server call is used only when IsApolloBeta is set.
    ''' If that call fails or returns no rows, the list comes from BExCompatibility.OperatorTable.
    ''' Returns True when a list exists.
    ''' </summary>
    Private Shared Function LoadOperators() As Boolean
        Dim lOperator As QDbFormulaOperator
        Dim lOperatorGroup As QDbValue = Nothing
        Dim lMessageId As Integer
        Dim lRfcException As SAP.Connector.RfcException

        If sOperator Is Nothing Then

            If QDgCapabilities.IsApolloBeta Then

                Dim lRSZ_X_OPERATORTable As dramevel.bi.et.Communication.RZX0.RSZ_X_OPERATORTable = Nothing
                lRfcException = Nothing
                Try
                    Communication.CommunicationFactory.RZX0.rszxQueryDesignerInit(lRSZ_X_OPERATORTable, lMessageId)
                Catch lRfcException
                    lMessageId = Communication.CommunicationFactory.CRfcError.RfcErrorCall
                End Try
                If QDbMessageManager.GetServerError(lMessageId, lRfcException, 1, "") _
                        AndAlso lRSZ_X_OPERATORTable.Count > 0 Then

                    sOperator = New QDcFormulaOperator(QDgGlobal.DisplayClassAndMethod())
                    For Each lRSZ_X_OPERATOR As Communication.RZX0.RSZ_X_OPERATOR In lRSZ_X_OPERATORTable
                        ' A row with an empty operator starts a group, and the operators that
                        ' follow belong to it until the next group row. Operators before the first
                        ' group row get no group.
                        If lRSZ_X_OPERATOR.OPERATOR = "" Then
                            lOperatorGroup = New QDbValue(QDmMetaBase.MetaOperatorGroup, lRSZ_X_OPERATOR.OPGROUP, lRSZ_X_OPERATOR.TXTLG)
                        Else
                            ' Unary plus and minus rows are skipped, so only the binary forms are
                            ' listed. Val turns a non-numeric ARGCOUNT into 0.
                            If lRSZ_X_OPERATOR.OPERATOR = "-" OrElse lRSZ_X_OPERATOR.OPERATOR = "+" Then
                                If CInt(Val(lRSZ_X_OPERATOR.ARGCOUNT)) = 1 Then
                                    Continue For
                                End If
                            End If

                            lOperator = New QDbFormulaOperator( _
                                lRSZ_X_OPERATOR.OPERATOR, _
                                lRSZ_X_OPERATOR.TXTLG, _
                                CInt(Val(lRSZ_X_OPERATOR.ARGCOUNT)), _
                                lRSZ_X_OPERATOR.FUNCTION_FLAG = "F", _
                                CInt(Val(lRSZ_X_OPERATOR.PRIORITY)), _
                                lRSZ_X_OPERATOR.ASSOCIATIV = "X", _
                                lRSZ_X_OPERATOR.HIDDEN = "X", _
                                lOperatorGroup)
                            sOperator.Add(lOperator)
                        End If
                    Next lRSZ_X_OPERATOR

                End If

            End If

            ' Here the tree columns carry the operator fields: TEXT_FROM holds the argument count,
            ' TECHNAME_FROM the function flag, TEXT_TO the priority and TECHNAME_TO the
            ' associative flag.
            If sOperator Is Nothing Then

                Dim lOperatorTable As dramevel.bi.et.Communication.RZX0.RSZ_X_TREECONTENTTable = Communication.BExCompatibility.OperatorTable
                sOperator = New QDcFormulaOperator(QDgGlobal.DisplayClassAndMethod())
                For Each lRSZ_X_TREECONTENT As Communication.RZX0.RSZ_X_TREECONTENT In lOperatorTable
                    If lRSZ_X_TREECONTENT.TECHNAME = "" Then
                        lOperatorGroup = New QDbValue(QDmMetaBase.MetaOperatorGroup, lRSZ_X_TREECONTENT.RBKEY, lRSZ_X_TREECONTENT.TEXT)
                    ElseIf Not sOperator.Contains(lRSZ_X_TREECONTENT.TECHNAME) Then
                        lOperator = New QDbFormulaOperator( _
                            lRSZ_X_TREECONTENT.TECHNAME, _
                            lRSZ_X_TREECONTENT.TEXT, _
                            CInt(Val(lRSZ_X_TREECONTENT.TEXT_FROM)), _
                            lRSZ_X_TREECONTENT.TECHNAME_FROM = "F", _
                            CInt(Val(lRSZ_X_TREECONTENT.TEXT_TO)), _
                            lRSZ_X_TREECONTENT.TECHNAME_TO = "X", _
                            lRSZ_X_TREECONTENT.HIDDEN = "X", _
                            lOperatorGroup)
                        sOperator.Add(lOperator)
                    End If
                Next

            End If
        End If

        Return (sOperator IsNot Nothing)
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' <para>Returns True, if a formula has no FormulaLines and no Tokens
    ''' respectively</para>
    ''' </summary>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            Dim lResult As Boolean = True

            If mFormulaLines.Count > 0 Then
                lResult = False
            ElseIf Not Tokens Is Nothing Then
                lResult = Tokens.Count <= 1     ' contains only EmptyToken
            End If

            Return lResult
        End Get
    End Property

    ''' <summary>
    ''' includes the FormulaLine collection with the parameters of formula steps
    ''' </summary>
    Public Property FormulaLines() As QDcFormulaLine
        Get
            Return mFormulaLines
        End Get
        Set(ByVal Value As QDcFormulaLine)
            mFormulaLines = Value
        End Set
    End Property
    Private mFormulaLines As New QDcFormulaLine(Me, "QDbFormula::ToDisplayDetail")

    ''' <summary>
    ''' Calculation before or after aggregation
    ''' </summary>
    Public Property CalculateAfterAggregation() As Boolean
        Get
            Return mCalculateAfterAggregation
        End Get
        Set(ByVal Value As Boolean)
            mCalculateAfterAggregation = Value
        End Set
    End Property
    Private mCalculateAfterAggregation As Boolean = True

    Public Property Aggregation() As QDsAggregation
        Get
            Return mAggregation
        End Get
        Set(ByVal Value As QDsAggregation)
            mAggregation = Value
        End Set
    End Property
    Private mAggregation As QDsAggregation

    Public Function Complexity() As QDeFormulaComplexity
        Return Complexity(QDsAggregation.Empty)
    End Function
    ' is supposed to be called on the base as well as for the keyfigure items of a ... complex 
    ' formula that cannot be evaluated as a whole, because their complexity does not allow us to
    ' simply take all the baseitems in the aggreg -> due to BAPI limitations we would have conflict.
    Public Function Complexity(ByRef eAggregation As QDsAggregation) As QDeFormulaComplexity
        Dim lResult As QDeFormulaComplexity
        Dim lAggregation As New QDsAggregation
        With FormulaLines
            If .Count = 0 Then
                lResult = QDeFormulaComplexity.Nil
            Else
                ' The first line's complexity is the starting value; the other lines are examined
                ' only when it is below BasicOperands.
                lResult = .Item(0).Complexity(lAggregation)
                If lResult < QDeFormulaComplexity.BasicOperands Then
                    For iRow As Integer = 1 To .Count - 1
                        Dim lDummyComplexity As QDeFormulaComplexity = .Item(iRow).Complexity(lAggregation)
                        If lAggregation.General = QDeAggregationType.Nil Then
                            lAggregation = eAggregation ' formula line's complexity consists of element with simple complexity
                        ElseIf eAggregation.General = QDeAggregationType.Nil Then
                            eAggregation = lAggregation   ' formula line's complexity defines the formula's complexity
                        End If
                        ' Only a Complex line or a None aggregation ends the loop. Otherwise each
                        ' line sets the result again by comparing its aggregation with
                        ' eAggregation.
                        If lDummyComplexity = QDeFormulaComplexity.Complex Or eAggregation.General = QDeAggregationType.None Then
                            lResult = QDeFormulaComplexity.Complex                        ' cumulating total complexity
                            Exit For
                        ElseIf lAggregation.Equals(eAggregation) Then
                            lResult = QDeFormulaComplexity.BasicOperands
                        Else
                            lResult = QDeFormulaComplexity.Complex
                        End If
                    Next
                End If
            End If
        End With
        Complexity = lResult
        ' eAggregation is always replaced by this formula's Aggregation on return, whatever the
        ' loop found.
        eAggregation = Aggregation ' no more detailed specification of cells within BasicOperandException is needed
    End Function

    ' Purpose: Needed in order to calculate the scale, when printing this
    ' value
    Public Property CurrencyFactor() As Integer
        Get
            Return mCurrencyFactor
        End Get
        Set(ByVal Value As Integer)
            mCurrencyFactor = Value
        End Set
    End Property
    Private mCurrencyFactor As Integer

    ' Purpose: Needed in order to calculate the scale, when printing this
    ' value
    Public Property UnitFactor() As Integer
        Get
            Return mUnitFactor
        End Get
        Set(ByVal Value As Integer)
            mUnitFactor = Value
        End Set
    End Property
    Private mUnitFactor As Integer

    ''' <value >
    ''' True, if the formula is a standard formula (greater than bias)
    ''' </value>
    Public Property Simple() As Boolean
        Get
            Return mSimple
        End Get
        Set(ByVal Value As Boolean)
            mSimple = Value
        End Set
    End Property
    Private mSimple As Boolean

    Public Property IsExotic() As Boolean
        Get
            Return mIsExotic
        End Get
        Set(ByVal Value As Boolean)
            mIsExotic = Value
        End Set
    End Property
    Private mIsExotic As Boolean

    Public Property IsCorrect() As Boolean
        Get
            Return mIsCorrect
        End Get
        Set(ByVal Value As Boolean)
            mIsCorrect = Value
        End Set
    End Property
    Private mIsCorrect As Boolean = True

    ''' <summary>
    ''' returns true if any QDbFormulaTokenError exists in Tokens
    ''' </summary>
    Public ReadOnly Property IsCorrupt() As Boolean
        Get
            Dim lResult As Boolean = False
            Dim lToken As QDbFormulaToken = Nothing
            For Each lToken In Me.Tokens
                If TypeOf lToken Is QDbFormulaTokenError Then
                    lResult = True
                    Exit For
                End If
            Next
            Return lResult
        End Get
    End Property

    Private mIsInverse As Boolean = False   ' used in Init()...and overwritten in Create()...
    Public Overridable ReadOnly Property IsInverse() As Boolean
        Get
            ' in case of repacking IsInverse is false so far, but...
            Return mInversionReference IsNot Nothing Or mIsInverse
        End Get
    End Property

    ''' <summary>
    ''' True only for a non-inverse key figure formula whose element operands all pass
    ''' IsInvertableToken and where at least one has input mode "U". A formula without element
    ''' operands returns False. Reading Tokens builds the list when it is missing.
    ''' </summary>
    Public Overridable Function IsInvertable() As Boolean
        Dim lStructureMember As QDbElement
        Dim lHaveInverseReference As Boolean = False
        Dim lStructureMemberOK As Boolean = False

        ' Detection only for active objects (no inverse formula)
        If Not IsInverse And IsKeyfigure Then

            Dim lToken As QDbFormulaToken
            For Each lToken In Me.Tokens
                If TypeOf lToken.ModelObject Is QDbElement Then
                    lStructureMember = CType(lToken.ModelObject, QDbElement)
                    lStructureMemberOK = IsInvertableToken(lStructureMember)
                    If Not lStructureMemberOK Then
                        Exit For
                    Else
                        If lStructureMember.InputMode.ValueResolved = "U" Then
                            lHaveInverseReference = True
                        End If
                    End If
                End If
            Next lToken

        End If

        Return lStructureMemberOK And lHaveInverseReference
    End Function

    ''' <summary>
    ''' The base accepts every element; subclasses can narrow this.
    ''' </summary>
    Protected Overridable Function IsInvertableToken(ByVal iElement As QDbElement) As Boolean
        Return True
    End Function

    Public Overridable Property InversionReference() As QDbElement
        Get
            Return mInversionReference
        End Get
        Set(ByVal Value As QDbElement)
            ' The reference can be set only once; later assignments are ignored. The text becomes
            ' read-only, formatted with the reference as {0}.
            If mInversionReference Is Nothing Then
                mInversionReference = Value
                pText = New QDpTextReadOnly(Me, "Text", String.Concat("{0} ", QDgGlobal.TextPool("ZTO", "(Inverse formula)")), Value)
            End If
        End Set
    End Property
    Private mInversionReference As QDbElement

    Private mSelectedTokens As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
    ''' <remarks>formula with multi-selected cells - not used so far.</remarks>
    Public ReadOnly Property SelectedTokens() As QDcFormulaToken
        Get
            Return mSelectedTokens
        End Get
    End Property

    ''' <summary>
    ''' [BEfore|DUring|AFter]
    ''' </summary>
    Public Property EditPosition() As QDeEditPosition
        Get
            Return mEditPosition
        End Get
        Set(ByVal Value As QDeEditPosition)
            mEditPosition = Value
        End Set
    End Property
    Private mEditPosition As QDeEditPosition = QDeEditPosition.after

#End Region

#Region " Methods "

    Private Sub Init(ByVal iIsInverse As Boolean)

        pElementType = QDeElementType.Formula

        ' On by default; FromTableInit overwrites it from CALLATE of step 1.
        AggregationCallLate.Value = True

        ' Inverse formula
        mIsInverse = iIsInverse
        ' Inverse formulas are created hidden.
        If iIsInverse Then
            Hidden.Value = "X"
        End If

    End Sub

    Protected Sub New(ByVal iIsInverse As Boolean)
        MyBase.New()
        Init(iIsInverse)
    End Sub

    Protected Sub New(ByVal iUid As String, ByVal iIsInverse As Boolean)
        MyBase.New(iUid)
        Init(iIsInverse)
    End Sub

    Friend Shared Function Create(ByVal isEltDir As Communication.RZX0.RSZ_X_ELTDIR _
                            , ByVal iTables As Hashtable _
                            , ByVal iWithInit As Boolean _
                            ) As QDbFormula
        Dim lFormula As QDbElement = Nothing
        Dim lElementType As QDeElementType = QDeElementType.Nil

        Dim lElementException As QDxElementException

        lElementType = QDgEnum.ToElementType(isEltDir.SUBDEFTP)
        If lElementType = QDeElementType.Nil Then

            If isEltDir.ISCELL = QDgEnum.ToAbap(True) Then
                lElementType = QDeElementType.Cell
            End If
            ' REUSABLE is tested after ISCELL, so a row with both flags becomes
            ' CalculatedKeyfigure.
            If isEltDir.REUSABLE = QDgEnum.ToAbap(True) Then
                lElementType = QDeElementType.CalculatedKeyfigure
            End If

            If lElementType = QDeElementType.Nil Then
                ' iTables must hold a Hashtable under HashedEltXRef. A uid found as it is, or with
                ' "F" appended, counts as a structure member.
                Dim lHashedEltXRef As Hashtable = CType(iTables.Item(QDeTableName.HashedEltXRef), Hashtable)
                If lHashedEltXRef.ContainsKey(isEltDir.ELTUID) _
                        OrElse lHashedEltXRef.ContainsKey(isEltDir.ELTUID & "F") Then
                    lElementType = QDeElementType.StructureMember
                End If
            End If
            If lElementType = QDeElementType.Nil Then
                lElementException = New QDxElementException(String.Format("Unable to detect element type for Element {0} ({1})", isEltDir.TXTLG, isEltDir.ELTUID))
                lElementException.Uid = isEltDir.ELTUID
                Throw lElementException
            End If
        End If

        Select Case lElementType
            Case QDeElementType.CalculatedKeyfigure
                lFormula = QDbCalculatedKeyfigure.Create(isEltDir.ELTUID)

            Case QDeElementType.Cell _
            , QDeElementType.CellInverse
                lFormula = QDbCellFormula.Create(isEltDir.ELTUID)

            Case QDeElementType.StructureMember _
            , QDeElementType.FormulaInverse
                lFormula = QDbStructureMemberFormula.Create(isEltDir.ELTUID, iWithInit)
        End Select


        ' Set after creation because the subclass Create methods take no inverse flag; this
        ' overrides the False that Init stored.
        If lElementType = QDeElementType.CellInverse _
        OrElse lElementType = QDeElementType.FormulaInverse Then
            CType(lFormula, QDbFormula).mIsInverse = True
        End If

        Return CType(lFormula, QDbFormula)
    End Function

    Public Overridable Shadows Function ContainsSelectionReference() As Boolean
        Return FormulaLines.ContainsSelectionReference()
    End Function

    Public Overrides Sub Clear()
        FormulaLines.Clear()        ' Important

        ClearTokens()

        MyBase.Clear()
    End Sub

    Public Sub ClearTokens()
        If Not mTokens Is Nothing Then
            ' Each Dispose must take the token out of mTokens; the loop only ends when the count
            ' falls.
            While mTokens.Count > 0
                mTokens.Item(0).Dispose()
            End While
            mTokens = Nothing
            ' With mTokens Nothing, the next read of Tokens rebuilds the list from FormulaLines.
            ' Assigning Nothing to CurrentToken does not read Tokens.
            CurrentToken = Nothing
        End If
    End Sub

#Region " Communication "

    Friend Overrides Sub FromTable(ByVal isEltDir As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTDIR, ByVal iElements As QDcElement)
        MyBase.FromTable(isEltDir, iElements)
        ' Clear runs after the base load, so lines and tokens from an earlier load are gone before
        ' the CALC rows are read.
        Clear()
    End Sub

    Protected Overrides Sub FromTable(ByVal isEltProp As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTPROP, ByVal iElements As QDcElement)
        ' Note: base class assigns the inputmode of CA
        MyBase.FromTable(isEltProp, iElements)

        If IsInverse Then
            ' HIENM is the key of the referenced element in iElements, so that element must
            ' already be there.
            InversionReference = CType(iElements.Item(isEltProp.HIENM), QDbElement)
        End If
    End Sub

    Private Shadows mFormulaLinesInitialized As Boolean

    Protected Overrides Sub FromTableInit(ByVal isCalc As dramevel.bi.et.Communication.RZX0.RSZ_X_CALC, ByVal iElements As QDcElement)
        Dim lStepNumber As Integer = QDgEnum.ToInteger(isCalc.STEPNR)

        ' reset Formula Lines if old values exist
        If Not mFormulaLinesInitialized Then
            FormulaLines.Clear()
            If Not mTokens Is Nothing Then
                mTokens.Clear()
            End If
            mFormulaLinesInitialized = True
        End If

        ' Formula-wide settings are read from step 1 only; the same fields on later rows are
        ' ignored.
        If lStepNumber = 1 Then
            'Aggregation is not relevant in the track of to-Display-Detail. Its now assigned to the mFormulaLine
            mAggregation.General = QDgEnum.ToAggregationType(isCalc.AGGRGEN)

            AggregationCallLate.AbapValue = isCalc.CALLATE
            AggregationException.AbapValue = isCalc.AGGREXC
            AggregationReference.AbapValue = isCalc.AGGRCHA

            mSimple = QDgEnum.ToBoolean(isCalc.SIMPL)
            mIsExotic = QDgEnum.ToBoolean(isCalc.EXOT)
            mCurrencyFactor = QDgEnum.ToInteger(isCalc.WHFAC)
            mUnitFactor = QDgEnum.ToInteger(isCalc.MEFAC)
        End If

        ' IsCorrect is set again on every row. FromTable(CALC) reads whatever value it holds when
        ' it runs.
        IsCorrect = isCalc.OPERA <> "T"
        If IsCorrect Then
            ' The constructor registers the line in FormulaLines under STEPNR, where
            ' FromTable(CALC) looks it up; the variable itself is not used.
            Dim lFormulaLine As New QDbFormulaLine(isCalc.STEPNR, Me.FormulaLines)
        End If
    End Sub

    Protected Overrides Sub FromTable(ByVal isCalc As dramevel.bi.et.Communication.RZX0.RSZ_X_CALC, ByVal iElements As QDcElement)
        Dim lResultToken As QDbFormulaToken = Nothing

        ' char casting
        Dim lString As String
        Dim lCharArray() As Char = Nothing
        Dim I As Integer = 0
        Dim lChar As Char = CChar("")
        Dim lDisplayable As IQDDisplayable = Nothing

        MyBase.FromTable(isCalc, iElements)

        If mFormulaLinesInitialized Then
            mFormulaLinesInitialized = False
        End If

        If IsCorrect Then

            Dim lLine As QDbFormulaLine = FormulaLines(isCalc.STEPNR)
            lLine.FromTable(isCalc, iElements)

        Else                                    ' like QDbCalculatedKeyfigure.FromTable

            ' Only the first row creates the list and its leading empty token; later rows append
            ' to it.
            If mTokens Is Nothing Then

                mTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
                mTokens.CollectionParent = Me
                InsertFirstToken()

            End If

            ' operand 1
            '---------------
            lResultToken = QDbFormulaToken.FromTable(isCalc, iElements, False)
            ' Numeric constants are split into one token per character, with "." becoming a
            ' decimal separator token. For example, 12.5 becomes 1, 2, separator, 5, followed by
            ' an empty token.
            If TypeOf lResultToken.ModelObject Is QDbValue Then

                ' special case: numbers
                lString = lResultToken.Text
                lCharArray = lString.ToCharArray

                For I = 0 To lCharArray.Length - 1

                    lChar = lCharArray(I)

                    ' anpassung decimalseparator
                    If CStr(lChar) = "." Then
                        lResultToken = New QDbFormulaTokenDecimalSeparator
                        lResultToken.Tokens = mTokens
                        mTokens.Add(lResultToken)
                    Else
                        lDisplayable = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, lChar.ToString, QDmMetaBase.MetaFormula)
                        lResultToken = New QDbFormulaToken(lDisplayable)
                        lResultToken.Tokens = mTokens
                        mTokens.Add(lResultToken)
                    End If

                Next

            Else
                lResultToken.Tokens = mTokens
                mTokens.Add(lResultToken)
            End If

            lResultToken = New QDbFormulaTokenEmpty
            lResultToken.Tokens = mTokens
            mTokens.Add(lResultToken)

            ' operand 2
            '---------------
            If Not isCalc.OPER2 Is Nothing Then

                ' Without a second operand only operand 1 and its empty token are added for this
                ' row.
                If isCalc.OPER2 <> "" Then

                    lResultToken = QDbFormulaToken.FromTable(isCalc, iElements, True)
                    If TypeOf lResultToken.ModelObject Is QDbValue Then

                        ' special case: numbers
                        lString = lResultToken.Text
                        lCharArray = lString.ToCharArray

                        For I = 0 To lCharArray.Length - 1

                            lChar = lCharArray(I)

                            ' anpassung decimalseparator
                            If CStr(lChar) = "." Then
                                lResultToken = New QDbFormulaTokenDecimalSeparator
                                lResultToken.Tokens = mTokens
                                mTokens.Add(lResultToken)
                            Else
                                lDisplayable = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, lChar.ToString, QDmMetaBase.MetaFormula)
                                lResultToken = New QDbFormulaToken(lDisplayable)
                                lResultToken.Tokens = mTokens
                                mTokens.Add(lResultToken)
                            End If

                        Next

                    Else
                        lResultToken.Tokens = mTokens
                        mTokens.Add(lResultToken)
                    End If

                    lResultToken = New QDbFormulaTokenEmpty
                    lResultToken.Tokens = mTokens
                    mTokens.Add(lResultToken)

                End If

            End If
            ProcessEmptyTokens()
        End If

    End Sub

    Protected Overrides Function ToTable(ByVal itCalc As dramevel.bi.et.Communication.RZX0.RSZ_X_CALCTable, _
                                          ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim lCorrect As Boolean = True
        Dim lFCalculate As dramevel.bi.et.Communication.RZX0.RSZ_X_CALC = Nothing
        Dim lToken As QDbFormulaToken = Nothing
        Dim lLineTokenList As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        Dim lCounter As Integer = 0

        If IsCorrect Then

            ' master data and kennz
            For Each lFormulaLine As QDbFormulaLine In FormulaLines
                lFCalculate = New dramevel.bi.et.Communication.RZX0.RSZ_X_CALC
                lFCalculate.ELTUID = UidGet(iToTableInfo)
                lFCalculate.AGGRGEN = QDgEnum.ToAbap(mAggregation.General)
                lFCalculate.AGGREXC = AggregationException.AbapValue
                lFCalculate.AGGRCHA = AggregationReference.AbapValue
                lFCalculate.CALLATE = ""    ' nur füllen wenn Aggregation und keine Exception.
                ' CallLateAllowed is False in this class, so unless a subclass overrides it
                ' CALLATE stays blank. The token branch below writes mCalculateAfterAggregation
                ' instead.
                If CallLateAllowed() Then
                    lFCalculate.CALLATE = AggregationCallLate.AbapValue
                End If
                lFCalculate.SIMPL = QDgEnum.ToAbap(mSimple)
                lFCalculate.EXOT = QDgEnum.ToAbap(mIsExotic)
                lFCalculate.WHFAC = QDgEnum.ToAbap(mCurrencyFactor)
                lFCalculate.MEFAC = QDgEnum.ToAbap(mUnitFactor)

                ' A row is added only when the line reports success, so a failing line leaves no
                ' row for its step.
                If lFormulaLine.ToTable(lFCalculate, iToTableInfo) Then

                    itCalc.Add(lFCalculate)

                End If
            Next

        Else

            ' melt tokens to one list
            ' all operators and values are combined into one list for the parser
            lLineTokenList = QDbFormulaToken.MeltTokens(Me.Tokens)

            ' Every non-empty token flips lCorrect, starting from True, so the first, third, fifth
            ' token open a new row and are written with False, and the tokens between fill the row
            ' just opened with True. For the tokens A, +, B this gives row 1 holding A and +, and
            ' row 2 opened by B.
            For Each lToken In lLineTokenList

                If Not TypeOf lToken Is QDbFormulaTokenEmpty Then

                    ' change values of lCorrect to separate between operator and operands
                    ' first (left?) can contain functions and it is operator and operand at the same time
                    lCorrect = Not lCorrect

                    If Not lCorrect Then
                        lFCalculate = New dramevel.bi.et.Communication.RZX0.RSZ_X_CALC
                        lCounter = lCounter + 1
                        lFCalculate.ELTUID = UidGet(iToTableInfo)
                        lFCalculate.AGGRGEN = QDgEnum.ToAbap(mAggregation.General)
                        lFCalculate.AGGREXC = AggregationException.AbapValue
                        lFCalculate.AGGRCHA = AggregationReference.AbapValue
                        lFCalculate.CALLATE = QDgEnum.ToAbap(mCalculateAfterAggregation)
                        lFCalculate.SIMPL = QDgEnum.ToAbap(mSimple)
                        lFCalculate.EXOT = QDgEnum.ToAbap(mIsExotic)
                        lFCalculate.WHFAC = QDgEnum.ToAbap(mCurrencyFactor)
                        lFCalculate.MEFAC = QDgEnum.ToAbap(mUnitFactor)
                        ' STEPNR counts the rows opened here from 1, in token order.
                        lFCalculate.STEPNR = QDgEnum.ToAbap(lCounter, 3)
                        itCalc.Add(lFCalculate)
                    End If

                    lToken.ToTable(lFCalculate, iToTableInfo, lCorrect)
                End If

            Next

        End If

        Return True
    End Function

    Protected Overrides Function ToTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP _
                                  , ByVal iToTableInfo As QDbCopyInfo _
                                  ) As Boolean

        Dim lResult As Boolean
        lResult = MyBase.ToTable(isEltProp, iToTableInfo)

        If lResult AndAlso Me.IsInverse Then
            ' Counterpart of FromTable(ELTPROP): an inverse formula must have its
            ' InversionReference set before it is written.
            isEltProp.HIENM = InversionReference.UidGet(iToTableInfo)
            isEltProp.HIENMFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)
        End If

        Return lResult
    End Function

    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo _
                                            , ByVal cDeleteList As QDcElement _
                                            )
        cDeleteList.Add(Me, True)
    End Sub

#End Region

#Region " User Interface Design "

    Private Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)
        ' verwendete Merkmale und Kennzahlen werden in Liste cElements eingetragen
        Dim lVariableTypeStr As String
        Dim lCell As IQDCell

        Select Case True
            Case TypeOf iElement Is IQDStructureMember
                cElements.Add(iElement, False)  ' selected reference is list
            Case TypeOf iElement Is IQDCell
                lCell = CType(iElement, IQDCell)  ' if one or both of the cell coordinates is pointing to itself, continue to search for selection references of the other cell
                If Not lCell.Coordinate1 Is Me AndAlso Not lCell.Coordinate2 Is Me Then
                    cElements.Add(iElement, False)
                End If

            Case TypeOf iElement Is QDbCalculatedKeyfigure _
                , TypeOf iElement Is QDbRestrictedKeyfigure
                cElements.Add(iElement, False)  ' selected reference is list
            Case TypeOf iElement Is QDbVariable
                lVariableTypeStr = CType(iElement, QDbVariable).VariableType.ValueResolved
                Select Case lVariableTypeStr
                    Case "4"  ' only Selection references
                        cElements.Add(iElement, False)  ' selected reference is list
                End Select
        End Select
    End Sub

    ' compares a list of dependent elements of an old element with the dependent elements of 
    ' the new element. Some elements of the list report, that they perhaps are not referencing 
    ' properly.
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        ' sElementsUse is shared by all instances and cleared on every call, so this method must
        ' not run nested inside its own loop.
        Static sElementsUse As QDcElement

        ' the elements used in a formula are calculated first:
        If sElementsUse Is Nothing Then
            sElementsUse = New QDcElement(QDgGlobal.DisplayClassAndMethod & "- old elements")
        End If
        sElementsUse.Clear()


        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)

        ' Suche in Formelzeilen und Tokens
        '----------------------------------
        If IsCorrect Then
            ' Used elements come from the parsed lines when IsCorrect is set, otherwise from the
            ' raw tokens.
            FormulaLines.ElementsGet(sElementsUse, GetType(QDbElement))
        Else
            Tokens.ElementsGet(sElementsUse, GetType(QDbElement))
        End If

        '----------------------------------
        ' if the used elements list contains an element, which is in the dependent elements list:

        Dim lElement As QDbElement
        For Each lElement In sElementsUse
            UsingRefreshAdd(lElement, eElementsNew)
        Next

        ' The Using list fills eElementsOld through the same filter, so the old and new lists can
        ' be compared.
        For Each lElement In Me.Using

            UsingRefreshAdd(lElement, eElementsOld)

        Next
    End Sub

#End Region

#Region " Debugging "

    Public Overrides ReadOnly Property _Debug() As String
        Get
            Return String.Concat(MyBase._Debug, " ", Parse.ToString)
        End Get
    End Property

    Protected Overrides Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)
        Dim lFormula As String = Parse.ToString
        iParent.Nodes.Add(New QDbProtocolNode(lFormula))

        MyBase.DebugTreeNode(iParent)
    End Sub

#End Region

#Region "IQDDescription"

    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName : Return QDgGlobal.TextPool("168", "Formula")
                Case Else : Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

#End Region

#Region "Dependencies"

    ''' <summary>
    ''' used in elements that do not manage local references but node references in ToDisplayDetail
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' FormulaLine does not manage dependencies on its containing formula.
    ''' So we have to look for formula here. The formula is the only element
    ''' that contains KF in sense of formulaline.
    ''' </summary>
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean Implements IQDElement.IsKeyfigure
        Get
            Return FormulaLines.IsKeyfigure
        End Get
    End Property

#End Region

#Region " Display "

    ''' <summary>
    ''' Formeln sind Notnodes im FormelStructureTree und nur über die Operatoren 
    ''' auswählbar; halten ihre Operanden selbst
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' some types of formulas (restricted kf, cell formulas) will be selected by the formula name
        ' formulas will be inherited by more formula types, so this piece of code is placed into their
        ' ToDisplayHeader rather than putting it into MonolithicElement
        Dim lResult As QDeToDisplayResult

        Dim lDisplay As Boolean
        Select Case True
            Case iDisplayContext.AreaType = QDeAreaType.FormulaOperands AndAlso iDisplayContext.SkipElements(False).Contains(Me) : lDisplay = False
            Case Else : lDisplay = True
        End Select

        If lDisplay Then

            Select Case iDisplayContext.AreaType

                Case QDeAreaType.FormulaOperators ' needed for navigators  'Right click on formula item for available operators
                    Dim lTreeNodeParent As QDbViewNode = Nothing
                    Dim lOperatorGroup As QDbValue = Nothing
                    ' A group node is created whenever the group differs from the previous
                    ' operator's, so Operators must keep each group's operators together. The
                    ' group node is made even if all its operators are hidden.
                    For Each lOperator As QDbFormulaOperator In Operators
                        ' only supplementary creation operator not for restricted KF
                        If (Not Reusable) OrElse _
                          (lOperator.Key <> "%CT" AndAlso lOperator.Key <> "%GT" AndAlso lOperator.Key <> "%RT") Then

                            If lOperatorGroup IsNot lOperator.OperatorGroup Then
                                lOperatorGroup = lOperator.OperatorGroup
                                lTreeNodeParent = QDbViewNode.Create(iDisplayContext, lOperatorGroup.Name)
                                lTreeNodeParent.Text = lOperatorGroup.Text.Value
                                cView.Add(lTreeNodeParent, -1)
                            End If

                            If Not lOperator.Hidden Then
                                Dim lTreeNodeOperator As QDbViewNode = lOperator.ToDisplayViewGet(iDisplayContext, "")
                                lResult = lOperator.ToDisplayHeader(lTreeNodeOperator, iDisplayContext)
                                If lResult = QDeToDisplayResult.Display Then
                                    cView.Add(lTreeNodeOperator, -1)
                                ElseIf lResult = QDeToDisplayResult.Dispose Then
                                    lTreeNodeOperator.Dispose()
                                End If

                                If lResult <> QDeToDisplayResult.Dispose Then
                                    lTreeNodeOperator.IconId = QDgConstants.IconId.Value
                                    lTreeNodeParent.Add(lTreeNodeOperator, -1)
                                End If
                            End If
                        End If
                    Next

                Case QDeAreaType.FormulaOperands ' inverse formulas may not appear in formulastructuretree
                    If IsInverse Then

                        lResult = QDeToDisplayResult.Suppress

                    Else

                        lResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

                    End If
                Case Else
                    lResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
            End Select

        End If

        Return lResult
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult
        Dim lAreaType As QDeAreaType = iDisplayContext.AreaType

        lResult = QDeToDisplayResult.Display

        Select Case True
            Case TypeOf Me Is IQDFormulaInverse _
            AndAlso lAreaType = QDeAreaType.FormulaGroup _
            AndAlso Not IsInverse
                ' inverse formulas are eventually created restrospectively
                Dim lElements As QDcElement = CType(Me, IQDFormulaInverse).Group()
                If lElements.Count = 0 Then
                    lResult = QDeToDisplayResult.Display   ' sves to know if formula is editable or not
                Else
                    lResult = lElements.ToDisplay(cView, iDisplayContext)
                    cView.Expanded = Me.Expanded(QDeAreaType.FormulaGroup)
                End If
            Case Not QDgGlobal.AreaChecks.AreaIsFormulaDisplay(iDisplayContext) _
            AndAlso Not QDgGlobal.AreaChecks.AreaIsPropertySelector(iDisplayContext.AreaType)
                ' special case: a cell/restkf in a formula component is limited with structure mem of its row/col defining structure
                lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End Select

        Return lResult
    End Function

#End Region

#Region " CommandStructure "

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase _
                                        , ByVal iCommandContext As QDbCommandContext _
                                        , ByRef cResult As QDeCommandAllowed _
                                        )
        Dim lContinue As Boolean = True
        Select Case iCommand.Name
            Case "Cut" : ToCommandAllowed(True, cResult)
            Case "Copy" : ToCommandAllowed(Not IsInverse, cResult)
            Case "Paste" : ToCommandAllowed(True, cResult)
            Case "RemoveModelObject"
                If iCommand.Name = "RemoveModelObject" Then

                    ' formal inversion of elements is only done by the exceptions area in the inverse formula
                    ToCommandAllowed((iCommandContext.AreaType <> QDeAreaType.FormulaOperands), cResult)

                End If
            Case "ViewProperties" : ToCommandAllowed(True, cResult)
            ' This command is decided here alone; lContinue False keeps the base class from
            ' changing the result.
            Case "CreateInverseFormulas" : ToCommandAllowed(Me.IsInvertable(), cResult) : lContinue = False
            Case Else
                ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)

        End Select
        If lContinue Then MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ''' <summary>
    ''' determines the Parent for a dynamic property iProperty
    ''' important for IQDProperty recursion
    ''' </summary>
    Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object _
    Implements IQDProperties.PropertyParent
        Return Nothing
    End Function


#Region " IQDProperties Members "

    Private Property IQDProperties_Name() As String Implements IQDProperties.Name
        Get
            Return Name.Value
        End Get
        Set(ByVal Value As String)
            Name.Value = Value
        End Set
    End Property

    Private ReadOnly Property IQDPropertiesKeyfigure_ScalingFactor() As QDpScalingFactor Implements IQDPropertiesKeyfigure.ScalingFactor
        Get
            Return ScalingFactor
        End Get
    End Property

    Private ReadOnly Property IQDPropertiesKeyfigure_DecimalPlaces() As QDpDecimalPlaces Implements IQDPropertiesKeyfigure.DecimalPlaces
        Get
            Return DecimalPlaces
        End Get
    End Property

    Public Shadows ReadOnly Property Text() As QDpText
        Get
            Return MyBase.Text
        End Get
    End Property

#End Region

#End Region

#End Region

#Region " formula tokens, token generation and methods "

#Region " token generation "

    Private mTokens As QDcFormulaToken = Nothing
    ''' <summary>
    ''' Built on first read: tokens of line "001", then the leading empty token at index 0, then the
    ''' empty-token rules.
    ''' </summary>
    Public ReadOnly Property Tokens() As QDcFormulaToken
        Get
            ' part new: beim ersten abruf der TokenList die erzeugung starten
            If (Me.mTokens Is Nothing) Then

                Me.mTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
                Me.mTokens.CollectionParent = Me
                Me.ToTokenList(Me.mTokens)   ' token generieren
                Me.InsertFirstToken()        ' fake-token an anfang stellen
                Me.ProcessEmptyTokens()
            End If
            Return Me.mTokens
        End Get
    End Property

    ' there is only an CurrentToken - FirstToken and LastToken do not play a role
    ' you do not really need Cursor position, a click of the user selects a token
    Private mCurrentToken As QDbFormulaToken
    Public Property CurrentToken() As QDbFormulaToken
        Get
            ' A token no longer in the list is not returned, even though mCurrentToken still holds
            ' it.
            If Not mCurrentToken Is Nothing AndAlso Tokens.Contains(mCurrentToken) Then
                Return mCurrentToken
            End If
            Return Nothing
        End Get
        Set(ByVal eValue As QDbFormulaToken)
            If Not eValue Is Nothing AndAlso Tokens.Contains(eValue) Then
                mCurrentToken = eValue
                mCurrentToken.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)   ' requirement 0000000512
            Else
                mCurrentToken = Nothing
            End If
        End Set
    End Property

#End Region

#Region " methods "

    ''' <summary>
    ''' generates the tokens of the first formula line into eTokenList
    ''' </summary>
    ''' <param name="eTokenList"></param>
    Public Function ToTokenList(ByRef eTokenList As QDcFormulaToken) As Boolean
        ' Only line "001" is turned into tokens. With no lines the result is False, and eTokenList
        ' stays as given or newly created.
        Dim lSuccessfull As Boolean

        If eTokenList Is Nothing Then
            eTokenList = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        End If

        With Me
            If .FormulaLines.Count > 0 Then
                lSuccessfull = .FormulaLines.Item("001").ToTokenList(eTokenList, Nothing, False)

            End If
        End With

        Return lSuccessfull
    End Function

    ''' <summary>
    ''' Insert an empty token at the beginning of Tokens
    ''' </summary>
    ''' <remarks>
    ''' By inserting the token in this mehtod the property Tokens.EmptyTokenBetween is not set for this token
    ''' </remarks>
    Private Sub InsertFirstToken()
        Dim lFirstToken As New QDbFormulaTokenEmpty
        lFirstToken.Tokens = mTokens
        lFirstToken.Deletable = False
        ' The leading token cannot be deleted and has no predecessor, so UpdateTokenReferences
        ' gives it no ParentToken.
        mTokens.Insert(0, lFirstToken)
    End Sub

    'Die übergebenen Token haben sich geändert (z.B. Enter, DoubleClick usw), erzeuge die eigenliche
    'Formel nach dem Parsern über die syntaxDLL
    Public Function TokensToFormulaLines() As Boolean
        'Selection of formulas has to be done by the method TokensToFormulaLines, based upon the
        'Formula tokens. FormulaLines have to be synchronized with formma tokens, to make formula parsing work.
        'Formula lines describe the formula (after parsing), fomula tokens parse the formula.

        Dim lParserResult As Symbol
        ' Returns True only when the parse succeeded and ToFormulaLine rebuilt the lines.
        Dim lDoTokenize As Boolean = False

        Dim lTokenList As QDcFormulaToken
        Dim lListOfTokens As ArrayList
        Dim loToken As QDbFormulaToken
        Dim iMem As Integer = 0
        Dim lParser As dramevel.bi.et.BExCommon.FormulaParser.Parser = Nothing


        With Me

            lTokenList = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)

            loToken = Nothing
            iMem = 0
            lListOfTokens = Nothing
            lParser = Nothing
            lParserResult = Nothing

            If Not .Tokens Is Nothing Then

                '###########################################################################################
                ' aufbern der empty list...
                Do While iMem < Tokens.Count

                    loToken = Tokens.Item(iMem)

                    If Not TypeOf loToken Is QDbFormulaTokenEmpty Then
                        lTokenList.Add(loToken)
                    End If

                    iMem += 1
                Loop
                '###########################################################################################

                ' form tokens mut be in good format 
                lTokenList = QDbFormulaToken.MeltTokens(lTokenList)

                '** covert to... 
                lListOfTokens = .ToParseTokens(lTokenList)

                ''#### in der liste sind MEHRERE symbole zu sehen.
                If Not lListOfTokens Is Nothing Then

                    'Note: as well a Message transfer to parser is possible. See Message.framework
                    lParser = New FormulaParser.syntax()
                    '###########################################################################################

                    ' ist aufgespltet in EINZELSYMBOLE. als Symbol-List mit TOKEN als inhalt 
                    lParserResult = lParser.Parse(lListOfTokens)

                End If

                ' A parser error only marks the formula incorrect and leaves FormulaLines as they
                ' were. With IsCorrect False, ToTable and UsingRefreshGet work from the tokens
                ' instead of the lines.
                If TypeOf (lParserResult) Is dramevel.bi.et.BExCommon.FormulaParser.[error] Then
                    ' formula errors 
                    .IsCorrect = False  'something went wrong, otherwise IsCorrect would be true.

                Else
                    ' formula ok
                    .IsCorrect = True

                    'Transfer Syntaxstructure in formulatokens
                    If .ToFormulaLine(lParserResult) Then
                        lDoTokenize = True
                    Else
                        lDoTokenize = False
                    End If

                End If

            End If

        End With

        ' bercksichtigung Syntax Tree (Erzeugen neue Tokens aus Syntaxstruktur)
        Return lDoTokenize

    End Function

    ''' <summary>
    ''' Formelzeile einer/der Formel in Symbolarray zurckgeben
    ''' </summary>
    Public Function ToParseTokens() As ArrayList
        Return ToParseTokens(Me.Tokens)
    End Function

    Public Function ToParseTokens(ByVal iFormulaTokens As QDcFormulaToken) As ArrayList
        Dim MyParser As Lexer = New FormulaParser.tokens()
        Dim lSymbol As TOKEN
        Dim lToken As QDbFormulaToken

        Dim lIndex As Integer
        Dim lResults As New ArrayList()

        For lIndex = 0 To iFormulaTokens.Count - 1
            lToken = iFormulaTokens(lIndex)

            lSymbol = Nothing

            Select Case lToken.TokenType(False)
                Case QDeTokenType.CLOSING_BRACKET
                    lSymbol = New FormulaParser.CLOSING_BRACKET(MyParser)
                Case QDeTokenType.COMMA
                    lSymbol = New FormulaParser.COMMA(MyParser)
                Case QDeTokenType.FUNCTION
                    lSymbol = New FormulaParser.FUNCTION(MyParser)
                Case QDeTokenType.OPENING_BRACKET
                    lSymbol = New FormulaParser.OPENING_BRACKET(MyParser)
                Case QDeTokenType.OPERAND
                    lSymbol = New FormulaParser.OPERAND(MyParser)
                Case QDeTokenType.OPERATOR_PRIO_1
                    lSymbol = New FormulaParser.OPERATOR_PRIO_1(MyParser)
                Case QDeTokenType.OPERATOR_PRIO_2
                    lSymbol = New FormulaParser.OPERATOR_PRIO_2(MyParser)
                Case QDeTokenType.OPERATOR_PRIO_3
                    lSymbol = New FormulaParser.OPERATOR_PRIO_3(MyParser)
                Case QDeTokenType.OPERATOR_PRIO_4
                    lSymbol = New FormulaParser.OPERATOR_PRIO_4(MyParser)
                Case QDeTokenType.OPERATOR_UNARY
                    lSymbol = New FormulaParser.OPERATOR_UNARY(MyParser)
                ' Error tokens are given to the parser as operands.
                Case QDeTokenType.ERROR
                    lSymbol = New FormulaParser.OPERAND(MyParser)
                Case Else
                    ' Tokens of unknown type are logged and left out of the result.
                    common.appl.Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() + "unknown TokenType for Token: " + lToken.Name, "")

            End Select

            'aufgespaltene tokens dem formel-element symbol zuordnen
            If Not lSymbol Is Nothing Then
                lSymbol.TokenSource = lToken
                lSymbol.yytext = lToken.Text
                lResults.Add(lSymbol)
            End If
        Next

        Return lResults
    End Function

    ''' <summary>
    ''' Formelstruktur der formel zurckgeben
    ''' </summary>
    ''' <param name="iSymbol"></param>
    Public Function ToFormulaLine(ByVal iSymbol As Symbol) As Boolean
        Dim lFormulaLine As QDbFormulaLine = Nothing

        ' All lines are replaced by the single line "001", which holds the whole parsed tree.
        FormulaLines.Clear()

        lFormulaLine = New QDbFormulaLine("001", Me.FormulaLines)

        Return lFormulaLine.ToFormulaLine(iSymbol)
    End Function

    ''' <summary>
    ''' Empty-Token most be character per character before element, between elements or after element.
    ''' Final check before last.
    ''' </summary>
    Public Sub ProcessEmptyTokens()
        With Me

            .Tokens.BeginInit()

            ' ProcessLastToken runs first so the trailing empty token takes part in the duplicate
            ' check. References are set last because removals change each token's neighbours.
            .ProcessLastToken()     ' last token most be empty
            .ClearEmptyTokens()     ' double empty tokens are not allowed
            .UpdateTokenReferences()
            .Tokens.EndInit()

        End With
    End Sub

    ''' <summary>
    ''' Double empty tokens are not allowed
    ''' </summary>
    Private Sub ClearEmptyTokens()

        With Me

            Dim lCurrentToken As QDbFormulaToken = Nothing
            Dim lPrevToken As QDbFormulaToken = Nothing
            Dim lNextToken As QDbFormulaToken = Nothing
            Dim I As Integer = 0
            Dim lNext As Boolean = True

            .Tokens.BeginInit()

            While I < .Tokens.Count

                lNext = True

                lCurrentToken = .Tokens(I)

                If I > 0 Then
                    lPrevToken = .Tokens(I - 1)
                End If
                If I < .Tokens.Count - 1 Then
                    lNextToken = .Tokens(I + 1)
                End If


                If lPrevToken IsNot Nothing Then

                    If TypeOf lCurrentToken Is QDbFormulaTokenEmpty Then

                        ' token before is token empty
                        If TypeOf lPrevToken Is QDbFormulaTokenEmpty Then

                            If TypeOf lCurrentToken Is QDbFormulaTokenEmpty Then
                                .Tokens.Remove(lCurrentToken)
                                I -= 1
                                lNext = False
                            End If

                        ElseIf TypeOf lPrevToken.ModelObject Is QDbValue Then

                            ' An empty token between two digits, or between a digit and a
                            ' separator, is dropped so that a number stays one unbroken run of
                            ' tokens.
                            If lNextToken IsNot Nothing Then
                                If TypeOf lNextToken.ModelObject Is QDbValue OrElse TypeOf lNextToken Is QDbFormulaTokenDecimalSeparator Then
                                    .Tokens.Remove(lCurrentToken)
                                    I -= 1
                                    lNext = False
                                End If
                            End If


                        ElseIf TypeOf lPrevToken Is QDbFormulaTokenDecimalSeparator Then

                            If lNextToken IsNot Nothing Then
                                ' two decimal separators are not allowed
                                If TypeOf lNextToken.ModelObject Is QDbValue OrElse TypeOf lNextToken Is QDbFormulaTokenDecimalSeparator Then
                                    .Tokens.Remove(lCurrentToken)
                                    I -= 1
                                    lNext = False
                                End If
                            End If


                        ElseIf lPrevToken.TokenType(False) = QDeTokenType.FUNCTION Then

                            ' A function name and its opening bracket must not be split by an
                            ' empty token.
                            If lNextToken IsNot Nothing Then

                                If TypeOf lNextToken Is QDbFormulaTokenBracketOpen Then
                                    .Tokens.Remove(lCurrentToken)
                                    I -= 1
                                    lNext = False
                                End If

                            End If


                        End If


                    End If

                End If

                lPrevToken = Nothing
                lNextToken = Nothing

                If lNext Then
                    I += 1
                End If

            End While

            .Tokens.EndInit()

        End With
    End Sub

    ''' <summary>
    ''' PrevToken and NextToken are updated to let the EmptyToken find its preceding
    ''' and succeeding token.
    ''' </summary>
    Private Sub UpdateTokenReferences()
        With Me

            Dim lCurrentToken As QDbFormulaToken = Nothing
            Dim lPrevToken As QDbFormulaToken = Nothing
            Dim lNextToken As QDbFormulaToken = Nothing
            Dim lCurrentEmptyToken As QDbFormulaTokenEmpty = Nothing

            For I As Integer = 0 To .Tokens.Count - 1

                lCurrentToken = .Tokens(I)
                If I > 0 Then
                    lPrevToken = .Tokens(I - 1)
                End If
                If I < .Tokens.Count - 1 Then
                    lNextToken = .Tokens(I + 1)
                End If

                ' Every token's EmptyToken is reset first. Only a token directly followed by an
                ' empty one gets it set again, and that empty token points back through
                ' ParentToken.
                lCurrentToken.EmptyToken = Nothing
                If lPrevToken IsNot Nothing AndAlso TypeOf lCurrentToken Is QDbFormulaTokenEmpty Then
                    lCurrentEmptyToken = CType(lCurrentToken, QDbFormulaTokenEmpty)
                    lCurrentEmptyToken.ParentToken = lPrevToken
                    lPrevToken.EmptyToken = lCurrentEmptyToken
                End If
            Next

        End With
    End Sub

    ''' <summary>
    ''' Last token most be an empty one. If last real token is not an empty one an empty token 
    ''' most be appended.
    ''' </summary>
    Private Sub ProcessLastToken()

        With Me
            Dim lEmptyToken As New QDbFormulaTokenEmpty
            Dim lToken As QDbFormulaToken = Nothing

            If .Tokens.Count > 0 Then

                lToken = .Tokens(.Tokens.Count - 1)
                ' An empty list gets no trailing token.
                lEmptyToken.Tokens = lToken.Tokens
                If Not TypeOf lToken Is QDbFormulaTokenEmpty Then
                    .Tokens.Add(lEmptyToken)
                End If

            End If

        End With
    End Sub

    Public Function Parse() As String
        Dim lResult As String = ""
        With Me
            ' Only the first line is parsed; with no lines the result is an empty string.
            If .FormulaLines.Count > 0 Then
                lResult = .FormulaLines.Item(0).Parse()
            End If
        End With
        Return lResult
    End Function

    ' CallLate is not simply possible for restricted KF, E101
    Protected Overridable Function CallLateAllowed() As Boolean
        ' In this class CALLATE is never written from the formula lines; subclasses may allow it.
        Return False
    End Function

#End Region

#End Region


#Region " Inversion "

    ''' <summary>
    ''' a cell has to be inverted
    ''' </summary>
    Public Sub CreateInverseFormula(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil)
        ' find match for inverse formula

        Dim lElement As QDbElement
        ' Creates one inverse formula for each invertable token not yet covered by an inverse
        ' formula in the group. Nothing happens when AutoInversionPossible is True or the formula
        ' is not invertable.
        Dim lList As QDcElement = New QDcElement(QDgGlobal.DisplayClassAndMethod)
        ' Me must implement IQDFormulaInverse or this cast fails.
        Dim lFormula As IQDFormulaInverse = CType(Me, IQDFormulaInverse)
        Dim lInverseFormula As IQDFormulaInverse

        ' auto inversion must not be done if i a cell with dependent structc or if only inverse formulas are asked for
        If Not AutoInversionPossible() AndAlso lFormula.IsInvertable Then

            ' check for possible inversion references, i. e. reference that make sense for the formula
            lList = lFormula.GetInvertableTokens()


            ' liste bereinigen: schon als inverse zuordnung vorhandene formeln bercksichtigen, 
            ' eintrge raus dort wo schon formeln drin stecken
            For Each lElement In lFormula.Group


                If TypeOf lElement Is IQDFormulaInverse Then

                    lInverseFormula = CType(lElement, IQDFormulaInverse)
                    ' Tokens that already have an inverse formula in the group are taken out, so
                    ' repeated calls add no duplicates.
                    If lInverseFormula.IsInverse AndAlso lList.Contains(lInverseFormula.InversionReference) Then
                        lList.Remove(lInverseFormula.InversionReference)
                    End If

                End If

            Next

            ' insert and adapt remaining elements
            For Each lElement In lList

                lInverseFormula = lFormula.CreateInverse()
                lInverseFormula.InversionReference = lElement
                lFormula.GroupAdd(lInverseFormula)
                ' Each new inverse formula joins the group and points back to this formula as its
                ' group parent.
                lInverseFormula.GroupParent = lFormula

                ' Without an area type the new formulas get no focus request.
                If iAreaType <> QDeAreaType.Nil Then
                    CType(lInverseFormula, QDbElement).FocusOnNextRefresh = iAreaType
                End If

            Next


        End If

    End Sub

    ' remove all inverse formulas with empty FormulaLine and Tokens
    Public Sub RemoveEmptyInverseFormula(ByVal iAll As Boolean)

        Dim lFormula As IQDFormulaInverse = CType(Me, IQDFormulaInverse)

        Dim lFormulas As QDcElement = lFormula.Group

        If Not lFormulas Is Nothing Then

            Dim lQDbFormula As QDbFormula
            ' ToArray gives a copy, because Remove changes the group during the loop. Every group
            ' member must be a QDbFormula.
            For Each lQDbFormula In lFormulas.ToArray

                If lQDbFormula.IsInverse _
                    AndAlso lQDbFormula.IsInitial Then

                    ' With iAll False, empty inverse formulas whose reference still has input mode
                    ' "U" are kept.
                    If iAll OrElse CType(lQDbFormula, IQDFormulaInverse).InversionReference.InputMode.ValueResolved <> "U" Then
                        lQDbFormula.Remove(New QDbDeleteInfo(QDeMode.Single, QDeAreaType.Nil), Nothing)
                    End If

                End If
            Next
        End If

        ' A redisplay is raised even when nothing was removed.
        CType(lFormula, QDbFormula).OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
    End Sub

    Private Sub InputModeChangedHandler(ByVal iSource As Object, ByVal iE As QDaEventArgs) Handles pInputMode.ValueChanged
        ' Ignored while Initializing, so loading from tables neither creates nor removes inverse
        ' formulas.
        If Not Me.Initializing Then
            If InputMode.ValueResolved = "U" Then
                CreateInverseFormula()
            Else
                RemoveEmptyInverseFormula(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' If Formula:Tokens(1):Empty and "StructureMemeber" and no InverseGroup 
    ''' Then newFormula.InversionReference = Me
    ''' </summary>
    Public Function AutoInversionPossible() As Boolean
        Dim lAutoCreateInverseFormula As Boolean = False

        ' 1. Theorem: Anzahl FormulaLines = 1
        Dim lFormulaLine As QDbFormulaLine
        ' True only for a formula of exactly one line that applies %GT to a single operand of its
        ' own kind: a cell on a cell, or a structure member on a structure member.
        If Me.FormulaLines.Count = 1 Then
            lFormulaLine = Me.FormulaLines.Item(0)

            ' 2. Theorem: Formel:FormulaLines(1):Operand2 = Nothing AndAlso Operator = "%GT"
            If lFormulaLine.Operand2 Is Nothing AndAlso lFormulaLine.Operator.Name = "%GT" Then

                ' 3. Theorem: Formel:FormulaLines(1):BasisToken:Empty AndAlso "StructureMemeber","Cell"
                If (TypeOf Me Is IQDCell AndAlso TypeOf lFormulaLine.Operand1 Is IQDCell) OrElse _
                    (TypeOf Me Is IQDStructureMember AndAlso TypeOf lFormulaLine.Operand1 Is IQDStructureMember) Then

                    lAutoCreateInverseFormula = True

                End If

            End If
        End If


        Return lAutoCreateInverseFormula
    End Function

#End Region

#Region " Töchter: "
    ' Bestehende Töchter:
    '   QDbCalculatedKeyfigure
    '       QDbRestrictedKeyfigure
    '           QDbCellFormula
    '       QDbStructureMemberFormula
    ' Neue Tochter
    '   QDbFormula
    '       QDbCalculatedKeyfigure
    '           QDbRestrictedKeyfigure
    '               QDbCellFormula
    '       QDbStructureMemberFormula
    ' Methoden, die die Grenzen t.w. bergreifen, liegen jetzt hier
#End Region

End Class
