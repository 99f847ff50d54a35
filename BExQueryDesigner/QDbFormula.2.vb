' Holds formula definitions as formula lines, and moves them to and from server calculation rows
' (RSZ_X_CALC) and flat token lists for editing and parsing. FromTable(eltdir) clears the formula,
' FromTableInit creates one line per step, and FromTable(calc) fills that line. When a row is
' flagged as failed (OPERA "T"), the formula is instead kept as a flat token list, and ToTable
' writes it back from there. Tokens are built lazily from line "001", get a leading undeletable
' empty token, and are normalised by ProcessEmptyTokens. The operator catalogue behind the
' operator tree view is shared by all instances and loaded once, either from the server or from a
' compatibility table.
#Region " Imports "

Imports SAP.Connector

Imports dramevel.bi.et.BExCommon.FormulaParser
Imports dramevel.bi.et.QueryDesigner.FormulaParser

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication
#End Region

Partial Friend MustInherit Class QDbFormula
    Inherits QDbElement
    Implements IQDPropertyProvider, IQDPropertiesKeyfigure

    ''' <summary>
    ''' First access runs LoadOperators. If loading produced nothing, this returns Nothing and the
    ''' next access tries again.
    ''' </summary>
    Public Shared ReadOnly Property Operators() As QDcFormulaOperator
        Get
            If sOperator Is Nothing Then
                LoadOperators()
            End If
            Return sOperator
        End Get
    End Property


    ''' <summary>
    ''' Rows with an empty operator name are group headers. Each later operator is tied to the most
    ''' recent header until the next one. The result is True once the shared catalogue exists,
    ''' whether it was built now or before.
    ''' </summary>
    Private Shared Function LoadOperators() As Boolean
        Dim lOperatorOrig As QDbFormulaOperator
        Dim lOperatorGroup As QDbValue
        Dim lStructure As Integer
        Dim lEx As RfcException
        Dim lOperatorTable As RSZ_X_OPERATORTable
        Dim lOperatorRow As RSZ_X_OPERATOR
        Dim lTreeElement As RSZ_X_TREECONTENT
        Dim lOperatorTreeContent As RSZ_X_TREECONTENTTable

        If sOperator Is Nothing Then
            lOperatorGroup = Nothing
            If QDgCapabilities.IsApolloBeta() Then
                lOperatorTable = Nothing
                lEx = Nothing
                Try
                    ' A remote call failure is caught rather than raised. GetServerError then
                    ' decides from the caught exception and a fixed status whether the catalogue
                    ' is built at all.
                    CommunicationFactory.RZX0.rszxQueryDesignerInit(lOperatorTable, lStructure)
                Catch ex As RfcException
                    lEx = ex
                    lStructure = 20000
                End Try
                ' When GetServerError returns False, sOperator stays Nothing, Operators returns
                ' Nothing, and LoadOperators returns False.
                If QDbMessageManager.GetServerError(lStructure, lEx, 1, "") Then
                    sOperator = New QDcFormulaOperator(QDgGlobal.DisplayClassAndMethod())
                    For Each lOperatorRow In lOperatorTable
                        If lOperatorRow.OPERATOR = "" Then
                            lOperatorGroup = New QDbValue(QDmMetaBase.MetaOperatorGroup, lOperatorRow.OPGROUP, lOperatorRow.TXTLG)
                        ElseIf (lOperatorRow.OPERATOR = "-" OrElse lOperatorRow.OPERATOR = "+") AndAlso CType(Val(lOperatorRow.ARGCOUNT), Integer) = 1 Then
                        Else
                            ' Reached only by rows that are not group headers and not "+" or "-"
                            ' with ARGCOUNT 1, so unary plus and minus never enter the catalogue.
                            ' Val turns numeric text into a number, e.g. ARGCOUNT "2" gives 2 and
                            ' PRIORITY text gives the priority. FUNCTION_FLAG "F" marks a
                            ' function, and "X" in ASSOCIATIV or HIDDEN means True.
                            lOperatorOrig = New QDbFormulaOperator(lOperatorRow.OPERATOR, lOperatorRow.TXTLG, CType(Val(lOperatorRow.ARGCOUNT), Integer), (lOperatorRow.FUNCTION_FLAG = "F"), CType(Val(lOperatorRow.PRIORITY), Integer), (lOperatorRow.ASSOCIATIV = "X"), (lOperatorRow.HIDDEN = "X"), lOperatorGroup)
                            sOperator.Add(lOperatorOrig)
                        End If
                    Next
                End If
            Else
                ' The compatibility tree table reuses its columns for operator data. Going by the
                ' constructor order used above, TEXT_FROM is the argument count, TECHNAME_FROM the
                ' function flag, TEXT_TO the priority and TECHNAME_TO the associativity flag.
                lOperatorTreeContent = CType(BExCompatibility.OperatorTable, RSZ_X_TREECONTENTTable)
                sOperator = New QDcFormulaOperator(QDgGlobal.DisplayClassAndMethod())
                For Each lTreeElement In lOperatorTreeContent
                    If lTreeElement.TECHNAME = "" Then
                        lOperatorGroup = New QDbValue(QDmMetaBase.MetaOperatorGroup, lTreeElement.RBKEY, lTreeElement.TEXT)
                    Else
                        ' In this path a repeated TECHNAME is skipped, so the first occurrence
                        ' wins. Unary "+" and "-" are not filtered here.
                        If Not sOperator.Contains(lTreeElement.TECHNAME) Then
                            lOperatorOrig = New QDbFormulaOperator(lTreeElement.TECHNAME, lTreeElement.TEXT, CType(Val(lTreeElement.TEXT_FROM), Integer), (lTreeElement.TECHNAME_FROM = "F"), CType(Val(lTreeElement.TEXT_TO), Integer), (lTreeElement.TECHNAME_TO = "X"), (lTreeElement.HIDDEN = "X"), lOperatorGroup)
                            sOperator.Add(lOperatorOrig)
                        End If
                    End If
                Next
            End If

        End If
        Return Not (sOperator Is Nothing)
    End Function

    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' Only formula lines count, so a formula whose content exists only as a token list
            ' still reports itself as initial.
            Return mFormulaLines.Count = 0
        End Get
    End Property

    Public Property FormulaLines() As QDcFormulaLine
        Get
            Return mFormulaLines
        End Get
        Set(ByVal Value As QDcFormulaLine)
            mFormulaLines = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to True. ToTable writes it to CALLATE only when IsCorrect is False, otherwise
    ''' CALLATE comes from AggregationCallLate.
    ''' </summary>
    Public Property CalculateAfterAggregation() As Boolean
        Get
            Return mCalculateAfterAggregation
        End Get
        Set(ByVal Value As Boolean)
            mCalculateAfterAggregation = Value
        End Set
    End Property

    Public Property Aggregation() As QDsAggregation
        Get
            Return mAggregation
        End Get
        Set(ByVal Value As QDsAggregation)
            mAggregation = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts the comparison with an empty reference aggregation.
    ''' </summary>
    Public Function Complexity() As QDeFormulaComplexity
        Return Complexity(QDsAggregation.Empty)
    End Function

    ''' <summary>
    ''' Takes the first line's complexity and, only when it is below 3, compares the aggregation of
    ''' every later line with the reference in eAggregation. A Complex line or a reference of type
    ''' None ends the loop with Complex. Otherwise each line sets BasicOperands when the
    ''' aggregations are equal and Complex when they are not, so the last line examined decides. On
    ''' return, eAggregation is overwritten with this formula's Aggregation.
    ''' </summary>
    Public Function Complexity(ByRef eAggregation As QDsAggregation) As QDeFormulaComplexity
        Dim lAggregation As QDsAggregation
        Dim lComplexity As QDeFormulaComplexity
        Dim lLineComplexity As QDeFormulaComplexity
        Dim lFormulaLines As QDcFormulaLine
        Dim lLineIndex, lLineCount As Integer

        lFormulaLines = FormulaLines
        If lFormulaLines.Count = 0 Then
            lComplexity = QDeFormulaComplexity.Nil
        Else
            ' lAggregation is passed ByRef, so each line's Complexity call can fill in that line's
            ' aggregation.
            lComplexity = lFormulaLines(0).Complexity(lAggregation)
            If CInt(lComplexity) < 3 Then   ' no reason to calc further
                lLineCount = lFormulaLines.Count - 1
                For lLineIndex = 1 To lLineCount
                    lLineComplexity = lFormulaLines(lLineIndex).Complexity(lAggregation)
                    ' Whichever side is still Nil takes the other's value. For example, a
                    ' reference with General Nil and a line reporting aggregation A leaves both at
                    ' A, and the two are then compared as equal.
                    If lAggregation.General = QDeAggregationType.Nil Then
                        lAggregation = eAggregation
                    ElseIf eAggregation.General = QDeAggregationType.Nil Then
                        eAggregation = lAggregation
                    End If
                    If lLineComplexity = QDeFormulaComplexity.Complex Or eAggregation.General = QDeAggregationType.None Then
                        ' two lines can't be BasicOperands
                        lComplexity = QDeFormulaComplexity.Complex
                        Exit For
                    ElseIf lAggregation.Equals(eAggregation) Then
                        lComplexity = QDeFormulaComplexity.BasicOperands
                    Else
                        lComplexity = QDeFormulaComplexity.Complex
                    End If
                Next
            End If
        End If

        lFormulaLines = Nothing
        Complexity = lComplexity
        eAggregation = Aggregation
    End Function

    ''' <summary>
    ''' Loaded from WHFAC on step 1 and copied into every calculation row that ToTable writes.
    ''' </summary>
    Public Property CurrencyFactor() As Integer
        Get
            CurrencyFactor = mCurrencyFactor
        End Get
        Set(ByVal Value As Integer)
            mCurrencyFactor = Value
        End Set
    End Property

    ''' <summary>
    ''' Loaded from MEFAC on step 1 and copied into every calculation row that ToTable writes.
    ''' </summary>
    Public Property UnitFactor() As Integer
        Get
            UnitFactor = mUnitFactor
        End Get
        Set(ByVal Value As Integer)
            mUnitFactor = Value
        End Set
    End Property

    Public Property Simple() As Boolean
        Get
            Simple = mSimple
        End Get
        Set(ByVal Value As Boolean)
            mSimple = Value
        End Set
    End Property

    Public Property IsExotic() As Boolean
        Get
            IsExotic = mIsExotic
        End Get
        Set(ByVal Value As Boolean)
            mIsExotic = Value
        End Set
    End Property

    ''' <summary>
    ''' The list is built on first read. mTokens is assigned before ToTokenList, InsertFirstToken
    ''' and ProcessEmptyTokens run, and ProcessEmptyTokens reads this property again; because
    ''' mTokens is already set, that read does not rebuild the list.
    ''' </summary>
    Public ReadOnly Property Tokens() As QDcFormulaToken
        Get
            If mTokens Is Nothing Then
                mTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod())
                mTokens.CollectionParent = Me
                ToTokenList(mTokens)
                InsertFirstToken()
                ProcessEmptyTokens()
            End If
            Return mTokens
        End Get
    End Property

    ''' <summary>
    ''' The getter returns Nothing once the stored token has left Tokens, e.g. after ClearTokens.
    ''' The setter accepts only members of Tokens and triggers a full redisplay of that token.
    ''' </summary>
    Public Property CurrentToken() As QDbFormulaToken
        Get
            If Not mCurrentToken Is Nothing Then
                If Tokens.Contains(mCurrentToken) Then
                    Return mCurrentToken
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As QDbFormulaToken)
            ' AndAlso keeps Tokens unread for a Nothing value, so clearing the current token does
            ' not build a token list.
            If Not Value Is Nothing AndAlso Tokens.Contains(Value) Then
                mCurrentToken = Value
                mCurrentToken.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
            Else
                mCurrentToken = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Created in both constructors and never replaced in this class.
    ''' </summary>
    Public ReadOnly Property SelectedTokens() As QDcFormulaToken
        Get
            Return mSelectedTokens
        End Get
    End Property

    Public Property EditPosition() As QDeEditPosition
        Get
            Return mEditPosition
        End Get
        Set(ByVal Value As QDeEditPosition)
            mEditPosition = Value
        End Set
    End Property

    Public Property IsCorrect() As Boolean
        Get
            Return mIsCorrect
        End Get
        Set(ByVal Value As Boolean)
            mIsCorrect = Value
        End Set
    End Property


    Private Sub Init()
        pElementType = QDeElementType.Formula
    End Sub

    ''' <summary>
    ''' Tokens are not built here. They stay Nothing until Tokens is first read or FromTable(calc)
    ''' meets an incorrect formula.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mTokens = Nothing
        mCalculateAfterAggregation = True
        mFormulaLines = New QDcFormulaLine(Me, "QDbFormula::ToDisplayDetail")
        mEditPosition = QDeEditPosition.after
        mIsCorrect = True
        mSelectedTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod())
        Init()
    End Sub

    ''' <summary>
    ''' Same defaults as the parameterless constructor, with the element's uid passed to the base
    ''' class.
    ''' </summary>
    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        mTokens = Nothing
        mCalculateAfterAggregation = True
        mFormulaLines = New QDcFormulaLine(Me, "QDbFormula::ToDisplayDetail")
        mEditPosition = QDeEditPosition.after
        mIsCorrect = True
        mSelectedTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod())
        Init()
    End Sub


    ''' <summary>
    ''' Derives the element type from SUBDEFTP. If that gives Nil, ISCELL gives Cell and REUSABLE
    ''' gives RestrictedKeyfigure; REUSABLE is checked second, so it wins when both are set. If
    ''' still Nil, the cross references whose target is this element are searched. A source element
    ''' of type Structure gives StructureMember and stops the search. A source of type Formula is
    ''' remembered in lElementType1, which then overrides the result. Only CalculatedKeyfigure, Cell
    ''' and StructureMember create an instance; any other type returns Nothing.
    ''' </summary>
    Friend Shared Function Create(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iTables As Hashtable) As QDbFormula
        Dim lElement As QDbElement
        Dim lElementType As QDeElementType
        Dim lEouEx As QDxElementException
        Dim mEltDir As Communication.RZX0.RSZ_X_ELTDIR
        Dim lCrossReference As Communication.RZX0.RSZ_X_ELTXREF
        Dim lElementType1 As QDeElementType = QDeElementType.Nil
        Dim mXRefs As Communication.RZX0.RSZ_X_ELTXREFTable
        Dim mEltDirs As Communication.RZX0.RSZ_X_ELTDIRTable

        lElement = Nothing
        lElementType = QDgEnum.ToElementType(isEltDir.SUBDEFTP)
        If lElementType = QDeElementType.Nil Then
            If isEltDir.ISCELL = QDgEnum.ToAbap(True) Then
                lElementType = QDeElementType.Cell
            End If
            If isEltDir.REUSABLE = QDgEnum.ToAbap(True) Then
                lElementType = QDeElementType.RestrictedKeyfigure
            End If
            If lElementType = QDeElementType.Nil Then
                ' The table keys 4 and 1 are cast to IRZX0.QueryTableName to pick the
                ' cross-reference table and the element directory table out of iTables.
                mXRefs = CType(iTables(CType(4, IRZX0.QueryTableName)), Communication.RZX0.RSZ_X_ELTXREFTable)
                mEltDirs = CType(iTables(CType(1, IRZX0.QueryTableName)), Communication.RZX0.RSZ_X_ELTDIRTable)
                For Each lCrossReference In mXRefs
                    If lCrossReference.TELTUID = isEltDir.ELTUID Then
                        For Each mEltDir In mEltDirs
                            If mEltDir.ELTUID = lCrossReference.SELTUID Then
                                Select Case QDgEnum.ToElementType(mEltDir.DEFTP)
                                    Case QDeElementType.Structure
                                        lElementType = QDeElementType.StructureMember
                                        ' This Exit For leaves only the loop over the directory
                                        ' rows. The check below then leaves the loop over the
                                        ' cross references.
                                        Exit For
                                    Case QDeElementType.Formula
                                        lElementType1 = QDeElementType.StructureMember
                                End Select
                            End If
                        Next
                        If lElementType = QDeElementType.StructureMember Then
                            Exit For
                        End If
                    End If
                Next
            End If
            If lElementType1 <> QDeElementType.Nil Then
                lElementType = lElementType1
            End If
            ' Failing to classify the element raises QDxElementException carrying the element's
            ' uid.
            If lElementType = QDeElementType.Nil Then
                lEouEx = New QDxElementException(String.Format("Unable to detect element type for Element {0} ({1})", isEltDir.TXTLG, isEltDir.ELTUID))
                lEouEx.Uid = isEltDir.ELTUID
                Throw lEouEx
            End If
        End If
        Select Case lElementType
            Case QDeElementType.CalculatedKeyfigure
                lElement = QDbCalculatedKeyfigure.Create(isEltDir.ELTUID)
            Case QDeElementType.Cell
                lElement = QDbCellFormula.Create(isEltDir.ELTUID)
            Case QDeElementType.StructureMember
                lElement = QDbStructureMemberFormula.Create(isEltDir.ELTUID)
        End Select
        Create = CType(lElement, QDbFormula)
    End Function


    Public Overridable Function ContainsSelectionReference() As Boolean
        Return FormulaLines.ContainsSelectionReference()
    End Function


    Public Overrides Sub Clear()
        FormulaLines.Clear()
        ClearTokens()
        MyBase.Clear()
    End Sub

    ''' <summary>
    ''' The loop ends only once disposing item 0 has taken it out of mTokens. After mTokens is set
    ''' to Nothing, the next read of Tokens rebuilds the list from the formula lines.
    ''' </summary>
    Public Sub ClearTokens()
        If Not mTokens Is Nothing Then
            While mTokens.Count > 0
                mTokens.Item(0).Dispose()
            End While
            mTokens = Nothing
            CurrentToken = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Clearing after the base load makes sure the calculation rows read afterwards start from
    ''' empty lines and tokens.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iElements As QDcElement)
        MyBase.FromTable(isEltDir, iElements)
        Clear()
    End Sub

    ''' <summary>
    ''' Clears lines and tokens when mFormulaLinesInitialized is False, then sets the flag.
    ''' FromTable(calc) resets the flag, so the lines of one formula survive only if all of its
    ''' FromTableInit calls come before its FromTable calls.
    ''' </summary>
    Protected Overrides Sub FromTableInit(ByVal isCalc As RSZ_X_CALC, ByVal iElements As QDcElement)
        Dim lStepNumber As Integer
        Dim lFormulaLine As QDbFormulaLine

        lStepNumber = QDgEnum.ToInteger(isCalc.STEPNR)
        If Not mFormulaLinesInitialized Then
            FormulaLines.Clear()
            If Not mTokens Is Nothing Then
                mTokens.Clear()
            End If
            mFormulaLinesInitialized = True
        End If

        ' Formula-wide settings are taken from step 1 only; the same fields on other steps are
        ' ignored here.
        If lStepNumber = 1 Then
            mAggregation.General = QDgEnum.ToAggregationType(isCalc.AGGRGEN)
            AggregationCallLate.AbapValue = isCalc.CALLATE
            AggregationException.AbapValue = isCalc.AGGREXC
            AggregationReference.AbapValue = isCalc.AGGRCHA
            mSimple = QDgEnum.ToBoolean(isCalc.SIMPL)
            mIsExotic = QDgEnum.ToBoolean(isCalc.EXOT)
            mCurrencyFactor = QDgEnum.ToInteger(isCalc.WHFAC)
            mUnitFactor = QDgEnum.ToInteger(isCalc.MEFAC)
        End If
        ' Evaluated on every row, so the most recent row's OPERA decides which path the following
        ' FromTable call takes.
        IsCorrect = Not (isCalc.OPERA = "T")  ' table build failed for this formula
        If IsCorrect Then
            ' FromTable later finds this line through FormulaLines(isCalc.STEPNR), so the line
            ' must be reachable under its step number once constructed.
            lFormulaLine = New QDbFormulaLine(isCalc.STEPNR, FormulaLines)
        End If
    End Sub

    ''' <summary>
    ''' For a correct formula the row is handed to the formula line of the same step. Otherwise the
    ''' row is appended to the flat token list as the first operand, an empty token, and, when OPER2
    ''' is filled, the second operand and another empty token. Value operands are split into one
    ''' token per character, with "." becoming a decimal separator token, e.g. "12.5" gives '1',
    ''' '2', separator, '5'.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isCalc As RSZ_X_CALC, ByVal iElements As QDcElement)
        Dim lToken As QDbFormulaToken = Nothing
        Dim lFormulaLine As QDbFormulaLine
        Dim lCharArray() As Char = Nothing
        Dim lCharCount As Integer = 0
        Dim lCharacter As Char = ChrW(0)
        Dim lDisplayable As IQDNamedObject = Nothing

        MyBase.FromTable(isCalc, iElements)
        If mFormulaLinesInitialized Then
            mFormulaLinesInitialized = False
        End If
        If IsCorrect Then
            lFormulaLine = FormulaLines(isCalc.STEPNR)
            lFormulaLine.FromTable(isCalc, iElements)
        Else
            ' mTokens is set directly rather than through Tokens, because that getter would
            ' convert the formula lines, which are not built for incorrect formulas.
            If mTokens Is Nothing Then
                mTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod())
                mTokens.CollectionParent = Me
                InsertFirstToken()
            End If
            ' False selects the first operand of the row; the call further down passes True for
            ' the second.
            lToken = QDbFormulaToken.FromTable(isCalc, iElements, False)
            If TypeOf lToken.ModelObject Is QDbValue Then
                lCharArray = lToken.Text.ToCharArray()
                For lCharCount = 0 To lCharArray.Length - 1
                    lCharacter = lCharArray(lCharCount)
                    If CChar(lCharacter) = "." Then
                        lToken = New QDbFormulaTokenDecimalSeparator()
                        lToken.Tokens = mTokens
                        mTokens.Add(lToken)
                    Else
                        lDisplayable = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, lCharacter.ToString, QDmMetaBase.MetaFormula)
                        lToken = New QDbFormulaToken(lDisplayable)
                        lToken.Tokens = mTokens
                        mTokens.Add(lToken)
                    End If
                Next
            Else
                lToken.Tokens = mTokens
                mTokens.Add(lToken)
            End If
            lToken = New QDbFormulaTokenEmpty
            lToken.Tokens = mTokens
            mTokens.Add(lToken)
            If Not (isCalc.OPER2 Is Nothing OrElse isCalc.OPER2 = "") Then   ' binary operator
                lToken = QDbFormulaToken.FromTable(isCalc, iElements, True)
                If TypeOf lToken.ModelObject Is QDbValue Then
                    lCharArray = lToken.Text.ToCharArray()
                    For lCharCount = 0 To lCharArray.Length - 1
                        lCharacter = lCharArray(lCharCount)
                        If CChar(lCharacter) = "." Then
                            lToken = New QDbFormulaTokenDecimalSeparator()
                            lToken.Tokens = mTokens
                            mTokens.Add(lToken)
                        Else
                            lDisplayable = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, lCharacter.ToString, QDmMetaBase.MetaFormula)
                            lToken = New QDbFormulaToken(lDisplayable)
                            lToken.Tokens = mTokens
                            mTokens.Add(lToken)
                        End If
                    Next
                Else
                    lToken.Tokens = mTokens
                    mTokens.Add(lToken)
                End If
                lToken = New QDbFormulaTokenEmpty
                lToken.Tokens = mTokens
                mTokens.Add(lToken)
            End If
            ' Runs after every row, so the trailing empty token, the removal of redundant empty
            ' tokens and the back-references always match the list built so far.
            ProcessEmptyTokens()
        End If
    End Sub


    ''' <summary>
    ''' A correct formula writes one row per formula line, with the formula-wide fields repeated in
    ''' each; a row is added only when the line's ToTable returns True. An incorrect formula writes
    ''' its melted tokens in pairs. mMatchAll starts True and flips on each non-empty token, so
    ''' tokens 1, 3, 5 open rows with steps 1, 2, 3 and write with False, while tokens 2, 4 write
    ''' into the open row with True. The result is always True.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itCalc As RSZ_X_CALCTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim lFormulaLine As QDbFormulaLine
        Dim mMatchAll As Boolean = True
        Dim mCustomerExit As RSZ_X_CALC = Nothing

        Dim lToken As QDbFormulaToken = Nothing
        Dim lMeltToken As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod())
        Dim lStepNumber As Integer = 0

        If IsCorrect Then
            For Each lFormulaLine In FormulaLines
                mCustomerExit = New RSZ_X_CALC
                mCustomerExit.ELTUID = UidGet(iToTableInfo)
                mCustomerExit.AGGRGEN = QDgEnum.ToAbap(mAggregation.General)
                mCustomerExit.AGGREXC = AggregationException.AbapValue
                mCustomerExit.AGGRCHA = AggregationReference.AbapValue
                mCustomerExit.CALLATE = AggregationCallLate.AbapValue
                mCustomerExit.SIMPL = QDgEnum.ToAbap(mSimple)
                mCustomerExit.EXOT = QDgEnum.ToAbap(mIsExotic)
                mCustomerExit.WHFAC = QDgEnum.ToAbap(mCurrencyFactor)
                mCustomerExit.MEFAC = QDgEnum.ToAbap(mUnitFactor)
                If lFormulaLine.ToTable(mCustomerExit, iToTableInfo) Then
                    itCalc.Add(mCustomerExit)
                End If
            Next
        Else
            lMeltToken = QDbFormulaToken.MeltTokens(Tokens)
            For Each lToken In lMeltToken
                If Not TypeOf lToken Is QDbFormulaTokenEmpty Then
                    mMatchAll = Not mMatchAll
                    If Not mMatchAll Then
                        mCustomerExit = New RSZ_X_CALC
                        lStepNumber += 1

                        mCustomerExit.ELTUID = UidGet(iToTableInfo)
                        mCustomerExit.AGGRGEN = QDgEnum.ToAbap(mAggregation.General)
                        mCustomerExit.AGGREXC = AggregationException.AbapValue
                        mCustomerExit.AGGRCHA = AggregationReference.AbapValue
                        mCustomerExit.CALLATE = QDgEnum.ToAbap(mCalculateAfterAggregation)
                        mCustomerExit.SIMPL = QDgEnum.ToAbap(mSimple)
                        mCustomerExit.EXOT = QDgEnum.ToAbap(mIsExotic)
                        mCustomerExit.WHFAC = QDgEnum.ToAbap(mCurrencyFactor)
                        mCustomerExit.MEFAC = QDgEnum.ToAbap(mUnitFactor)
                        ' The step counter is written with a length of 3 and counts only the rows
                        ' created in this branch.
                        mCustomerExit.STEPNR = QDgEnum.ToAbap(lStepNumber, 3)
                        itCalc.Add(mCustomerExit)
                    End If
                    lToken.ToTable(mCustomerExit, iToTableInfo, mMatchAll)
                End If
            Next lToken
        End If
        Return True
    End Function


    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        ' Only the formula itself goes into the delete list; elements it references are not added.
        cDeleteList.Add(Me, True)
    End Sub


    ' darf nicht zwischen FromTable und ToTable aufgerufen werden
    ' (wg. Concurrency Modell)
    Private Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)
        ' Only structure members, cells and variables whose resolved type is "4" are added; every
        ' other element is ignored.
        Dim lVariableType As String

        Select Case True
            Case TypeOf iElement Is IQDStructureMember
                cElements.Add(iElement, False)
            Case TypeOf iElement Is IQDCell
                cElements.Add(iElement, False)
            Case TypeOf iElement Is QDbVariable
                lVariableType = CType(iElement, QDbVariable).VariableType.ValueResolved
                If lVariableType = "4" Then
                    cElements.Add(iElement, False)  ' Formelvariable kann im QD geändert werden
                End If
        End Select
    End Sub

    ' darf nicht zwischen FromTable und ToTable aufgerufen werden
    ' (wg. Concurrency Modell)
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        ' A Static local in an instance method persists per instance between calls, and it is
        ' cleared at the start of each call.
        Static sOldUsed As QDcElement

        If sOldUsed Is Nothing Then
            sOldUsed = New QDcElement(QDgGlobal.DisplayClassAndMethod & "- old elements")
        End If

        sOldUsed.Clear()
        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)
        ' Elements referenced by the formula lines go into the new list, and the current Using
        ' elements go into the old list, both filtered by UsingRefreshAdd after the base class has
        ' filled its part.
        FormulaLines.ElementsGet(sOldUsed, GetType(QDbElement))
        For Each lElement As QDbElement In sOldUsed
            UsingRefreshAdd(lElement, eElementsNew)
        Next
        For Each lElement As QDbElement In [Using]
            UsingRefreshAdd(lElement, eElementsOld)
        Next
    End Sub


#Region "Debug"
    Public Overrides ReadOnly Property _Debug() As String
        Get
            ' Parse() renders only the first formula line, or an empty string when there are no
            ' lines.
            Return MyBase._Debug & " " & Parse().ToString
        End Get
    End Property

    Protected Overrides Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)
        Dim lNode As QDbProtocolNode

        lNode = New QDbProtocolNode(Parse().ToString)
        iParent.Nodes.Add(lNode)
        MyBase.DebugTreeNode(iParent)
    End Sub
#End Region

#Region "Property Grid"
    ''' <summary>
    ''' Only the object name is specific to formulas; every other description type comes from the
    ''' base class.
    ''' </summary>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("168", "Formula")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
#End Region

#Region "Structure"
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property
#End Region

#Region "Sheet"

    ''' <summary>
    ''' Delegated entirely to the formula line collection.
    ''' </summary>
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return FormulaLines.IsKeyfigure
        End Get
    End Property


#End Region

#Region "View"
    ''' <summary>
    ''' In the FormulaOperators area, this builds one parent node per operator group and one child
    ''' per non-hidden operator from the shared catalogue. A new parent is created whenever the
    ''' group reference changes from one operator to the next, so operators of one group must be
    ''' adjacent in catalogue order to share a node. A group whose operators are all hidden still
    ''' gets an empty node. In the FormulaOperands area, nothing is shown when the formula is listed
    ''' in SkipElements.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lContent As Boolean
        Dim lViewParent As QDbViewNode
        Dim lViewChild As QDbViewNode
        Dim lAreaType As QDeAreaType
        Dim lOperatorGroup As QDbValue
        Dim lToDisplayResult As QDeToDisplayResult

        lAreaType = iDisplayContext.AreaType
        lContent = (lAreaType <> QDeAreaType.FormulaOperands OrElse Not iDisplayContext.SkipElements(False).Contains(Me))
        If lContent Then
            If lAreaType = QDeAreaType.FormulaOperators Then
                lViewParent = Nothing
                lOperatorGroup = Nothing
                For Each lOperator As QDbFormulaOperator In QDbFormula.Operators
                    If lOperatorGroup IsNot lOperator.OperatorGroup Then
                        lOperatorGroup = lOperator.OperatorGroup
                        lViewParent = QDbViewNode.Create(iDisplayContext, lOperatorGroup.Name)
                        lViewParent.Text = lOperatorGroup.Text.Value
                        cView.Add(lViewParent, -1)
                    End If
                    If Not lOperator.Hidden Then
                        lViewChild = CType(lOperator.ToDisplayViewGet(iDisplayContext, ""), QDbViewNode)
                        lToDisplayResult = lOperator.ToDisplayHeader(lViewChild, iDisplayContext)
                        ' Children whose header rendering asks for disposal are dropped instead of
                        ' being attached.
                        If lToDisplayResult = QDeToDisplayResult.Dispose Then
                            lViewChild.Dispose()
                        Else
                            lViewChild.IconId = QDgConstants.IconId.Value
                            lViewParent.Add(lViewChild, -1)
                        End If
                    End If
                Next lOperator
            Else
                lToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
            End If
        End If
        Return lToDisplayResult
    End Function

    ''' <summary>
    ''' Base details are shown only outside formula display areas, and the result is always Display.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lAreaType As QDeAreaType

        lAreaType = iDisplayContext.AreaType
        If Not QDgGlobal.AreaChecks.AreaIsFormulaDisplay(iDisplayContext) Then
            MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If
        Return QDeToDisplayResult.Display
    End Function
#End Region

#Region "Command"
    ''' <summary>
    ''' Cut, Copy, Paste and ViewProperties are allowed. RemoveModelObject is allowed except in the
    ''' FormulaOperands area. Every other command is left to the area. The base class sees cResult
    ''' last and can still change it.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "Cut"
                ToCommandAllowed(True, cResult)

            Case "Copy"
                ToCommandAllowed(True, cResult)

            Case "Paste"
                ToCommandAllowed(True, cResult)

            Case "RemoveModelObject"   ' nicht aus Formeleditor oder im QD aus TokenView
                If iCommand.Name = "RemoveModelObject" Then
                    ToCommandAllowed(iCommandContext.AreaType <> QDeAreaType.FormulaOperands, cResult)
                End If

            Case "ViewProperties"
                ToCommandAllowed(True, cResult)

            Case Else
                ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

#End Region


#Region "PropertyGrid"
    Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
        Return Nothing
    End Function

    ''' <summary>
    ''' Private implementation of IQDProperties.Name that reads and writes the value of the base
    ''' Name.
    ''' </summary>
    Private Property Name() As String Implements IQDProperties.Name
        Get
            Return MyBase.Name.Value
        End Get
        Set(ByVal Value As String)
            MyBase.Name.Value = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Text() As QDpText
        Get
            Return MyBase.Text
        End Get
    End Property
#End Region

#Region "Parse"

    ''' <summary>
    ''' Only the line keyed "001" is converted. When eTokenList is Nothing a new list is created
    ''' and, because it is ByRef, handed back to the caller. The result is False when there are no
    ''' formula lines.
    ''' </summary>
    Public Function ToTokenList(ByRef eTokenList As QDcFormulaToken) As Boolean
        Dim lOk As Boolean

        If eTokenList Is Nothing Then
            eTokenList = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod())
        End If

        If FormulaLines.Count > 0 Then
            lOk = FormulaLines("001").ToTokenList(eTokenList, Nothing, False)
        End If
        Return lOk
    End Function

    ''' <summary>
    ''' Position 0 always holds this undeletable empty token. ClearEmptyTokens never removes index 0
    ''' and UpdateTokenReferences gives it no parent, because both require a previous token.
    ''' </summary>
    Private Sub InsertFirstToken()
        Dim lToken As QDbFormulaTokenEmpty

        lToken = New QDbFormulaTokenEmpty
        lToken.Tokens = mTokens
        lToken.Deletable = False
        mTokens.Insert(0, lToken)
    End Sub

    Public Function ToParseTokens() As ArrayList
        Return ToParseTokens(Tokens)
    End Function

    ''' <summary>
    ''' Maps each formula token to the parser token class for its type, with one lexer instance
    ''' shared by all of them. TokenSource keeps the link back to the formula token, and yytext
    ''' carries its text. Tokens whose type has no case, such as types not listed below, are left
    ''' out of the result.
    ''' </summary>
    Public Function ToParseTokens(ByVal iFormulaTokens As QDcFormulaToken) As ArrayList
        Dim lIndex As Integer
        Dim lToken As QDbFormulaToken
        Dim lTheTokens As ArrayList
        Dim lLexer As Lexer = New FormulaParser.tokens()
        Dim lParser As TOKEN = Nothing

        lTheTokens = New ArrayList()
        For lIndex = 0 To CInt(iFormulaTokens.Count - 1)
            lToken = iFormulaTokens(lIndex)
            lParser = Nothing
            Select Case lToken.TokenType()
                Case QDeTokenType.CLOSING_BRACKET
                    lParser = New CLOSING_BRACKET(lLexer)
                Case QDeTokenType.COMMA
                    lParser = New COMMA(lLexer)
                Case QDeTokenType.[FUNCTION]
                    lParser = New [FUNCTION](lLexer)
                Case QDeTokenType.OPENING_BRACKET
                    lParser = New OPENING_BRACKET(lLexer)
                Case QDeTokenType.OPERAND
                    lParser = New OPERAND(lLexer)
                Case QDeTokenType.OPERATOR_PRIO_1
                    lParser = New OPERATOR_PRIO_1(lLexer)
                Case QDeTokenType.OPERATOR_PRIO_2
                    lParser = New OPERATOR_PRIO_2(lLexer)
                Case QDeTokenType.OPERATOR_PRIO_3
                    lParser = New OPERATOR_PRIO_3(lLexer)
                Case QDeTokenType.OPERATOR_PRIO_4
                    lParser = New OPERATOR_PRIO_4(lLexer)
                Case QDeTokenType.OPERATOR_UNARY
                    lParser = New OPERATOR_UNARY(lLexer)
            End Select
            If Not lParser Is Nothing Then
                lParser.TokenSource = lToken
                lParser.yytext = lToken.Text
                lTheTokens.Add(lParser)
            End If
        Next lIndex
        ToParseTokens = lTheTokens
    End Function

    ''' <summary>
    ''' Replaces all formula lines with a single line "001" built from the parse result, and returns
    ''' that line's conversion result.
    ''' </summary>
    Public Function ToFormulaLine(ByVal iSymbol As SYMBOL) As Boolean
        Dim lFormulaLine As QDbFormulaLine

        lFormulaLine = Nothing
        FormulaLines.Clear()
        lFormulaLine = New QDbFormulaLine("001", FormulaLines)
        Return lFormulaLine.ToFormulaLine(iSymbol)
    End Function

    ''' <summary>
    ''' Order matters: the trailing empty token is added first, redundant empties are removed next,
    ''' and the back-references are set last so they match the final list.
    ''' </summary>
    Public Sub ProcessEmptyTokens()
        ProcessLastToken()
        ClearEmptyTokens()
        UpdateTokenReferences()
    End Sub

    ''' <summary>
    ''' An empty token (never the first) is removed when it follows another empty token. It is also
    ''' removed when it sits between two value characters or decimal separators, e.g. '1', empty,
    ''' '2' becomes '1', '2', or between a function and an opening bracket. After a removal the
    ''' index steps back one place and the neighbours are checked again.
    ''' </summary>
    Private Sub ClearEmptyTokens()
        Dim lIndex As Integer
        Dim lToken As QDbFormulaToken = Nothing
        Dim lTokenPrevious As QDbFormulaToken = Nothing
        Dim lTokenNext As QDbFormulaToken = Nothing
        Dim lIncrementCounter As Boolean

        lIndex = 0
        lIncrementCounter = True
        While lIndex < Tokens.Count
            lIncrementCounter = True
            lToken = Tokens(lIndex)
            If lIndex > 0 Then
                lTokenPrevious = Tokens(lIndex - 1)
            End If
            If lIndex < Tokens.Count - 1 Then
                lTokenNext = Tokens(lIndex + 1)
            End If
            If lTokenPrevious IsNot Nothing AndAlso TypeOf lToken Is QDbFormulaTokenEmpty Then
                If TypeOf lTokenPrevious Is QDbFormulaTokenEmpty Then
                    If TypeOf lToken Is QDbFormulaTokenEmpty Then
                        Tokens.Remove(lToken)
                        lIndex -= 1
                        lIncrementCounter = False
                    End If
                ElseIf TypeOf lTokenPrevious.ModelObject Is QDbValue Then
                    If lTokenNext IsNot Nothing Then
                        If TypeOf lTokenNext.ModelObject Is QDbValue OrElse TypeOf lTokenNext Is QDbFormulaTokenDecimalSeparator Then
                            Tokens.Remove(lToken)
                            lIndex -= 1
                            lIncrementCounter = False
                        End If
                    End If
                ElseIf TypeOf lTokenPrevious Is QDbFormulaTokenDecimalSeparator Then
                    If lTokenNext IsNot Nothing Then
                        If TypeOf lTokenNext.ModelObject Is QDbValue OrElse TypeOf lTokenNext Is QDbFormulaTokenDecimalSeparator Then
                            Tokens.Remove(lToken)
                            lIndex -= 1
                            lIncrementCounter = False
                        End If
                    End If
                ElseIf lTokenPrevious.TokenType = QDeTokenType.[FUNCTION] Then
                    If lTokenNext IsNot Nothing Then
                        If TypeOf lTokenNext Is QDbFormulaTokenBracketOpen Then
                            Tokens.Remove(lToken)
                            lIndex -= 1
                            lIncrementCounter = False
                        End If
                    End If
                End If
            End If
            lTokenPrevious = Nothing
            lTokenNext = Nothing
            If lIncrementCounter Then
                ' Subtracting -1 advances the index by one.
                lIndex -= -1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Every token's EmptyToken is reset first. Each empty token after position 0 is then linked to
    ''' the token before it in both directions, so only tokens followed by an empty token keep a
    ''' non-Nothing EmptyToken.
    ''' </summary>
    Private Sub UpdateTokenReferences()
        Dim lIndex As Integer
        Dim lTokenEmpty As QDbFormulaTokenEmpty
        Dim lToken As QDbFormulaToken = Nothing
        Dim lTokenPrevious As QDbFormulaToken = Nothing
        Dim lTokenNext As QDbFormulaToken = Nothing

        lTokenEmpty = Nothing
        For lIndex = 0 To CInt(Tokens.Count - 1)
            lToken = Tokens(lIndex)
            If lIndex > 0 Then
                lTokenPrevious = Tokens(lIndex - 1)
            End If
            If lIndex < Tokens.Count - 1 Then
                lTokenNext = Tokens(lIndex + 1)
            End If

            lToken.EmptyToken = Nothing
            If lTokenPrevious IsNot Nothing AndAlso TypeOf lToken Is QDbFormulaTokenEmpty Then
                lTokenEmpty = CType(lToken, QDbFormulaTokenEmpty)
                lTokenEmpty.ParentToken = lTokenPrevious
                lTokenPrevious.EmptyToken = lTokenEmpty
            End If
        Next lIndex
    End Sub

    ''' <summary>
    ''' Appends an empty token when the list is not empty and its last token is not already empty.
    ''' The new token takes its Tokens collection from that last token.
    ''' </summary>
    Private Sub ProcessLastToken()
        Dim lToken As QDbFormulaTokenEmpty
        Dim lOwnerToken As QDbFormulaToken = Nothing

        lToken = New QDbFormulaTokenEmpty
        If Tokens.Count > 0 Then
            lOwnerToken = Tokens(Tokens.Count - 1)
            lToken.Tokens = lOwnerToken.Tokens
            If Not TypeOf lOwnerToken Is QDbFormulaTokenEmpty Then
                Tokens.Add(lToken)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the first formula line is rendered, and an empty string is returned when there are no
    ''' lines.
    ''' </summary>
    Public Function Parse() As String
        Dim lText As String = ""

        If FormulaLines.Count > 0 Then
            lText = FormulaLines(0).Parse
        End If
        Return lText
    End Function

#End Region

End Class
