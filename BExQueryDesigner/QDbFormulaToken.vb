' Formula tokens for the query designer: a QDbFormulaToken wraps one displayable model object
' (element, key figure, value, variable or operator) and derives its Name, Text and TokenType from
' that object's runtime type, while the subclasses for an empty slot, decimal separator, brackets,
' comma and unresolved operands return themselves as their model object and carry fixed text. Each
' token records StartPos in the formula string, and EndPos adds the current Text length, giving
' the span that HitTest checks against the cursor. Tokens of one formula share a QDcFormulaToken
' collection, through which TokenType decides whether an operator is unary by looking at the token
' before it. FromTable and CreateValue turn one operand of a calculation row into a token and
' ToTable writes a token back, while MeltTokens joins runs of value and separator tokens into
' single constants. The empty token handles pasting by calling the insert and delete token
' commands of the current command manager.
Imports dramevel.bi.et.BExCommon.FormulaParser
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.appl

''' <summary>
''' Wraps one displayable model object as a formula token; the subclasses below instead report
''' themselves as their model object and keep their fixed text in mName.
''' </summary>
Friend Class QDbFormulaToken
    Inherits QDbModelBase
    Implements ITokenSource

    ''' <summary>
    ''' Fixed text for tokens built through the protected constructor; Name and Text fall back to it
    ''' when there is no model object or when the model object is itself a formula token.
    ''' </summary>
    Protected mName As String
    Private mDeletable As Boolean = True
    ''' <summary>
    ''' Passed to QDgGlobal.GetDisplayText in Text for elements and key figures, so changing it
    ''' changes both Text and EndPos.
    ''' </summary>
    Private mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Text
    ''' <summary>
    ''' Anchor slot paired with a non-empty token; Paste inserts after the current token's
    ''' EmptyToken when the current token is not itself empty.
    ''' </summary>
    Private mEmptyToken As QDbFormulaTokenEmpty
    ''' <summary>
    ''' Character offset of the token in the formula string; EndPos and HitTest derive the token's
    ''' span from it.
    ''' </summary>
    Private mStartPos As Integer
    Private mModelObject As IQDDisplayable
    ''' <summary>
    ''' Collection shared with the sibling tokens of the same formula. CanBeUnary finds the
    ''' preceding token through it, and the empty token's ContextMenu reads its CollectionParent, so
    ''' it must be set before either runs.
    ''' </summary>
    Private mTokens As QDcFormulaToken

    ''' <summary>
    ''' The wrapped object drives Name, Text and TokenType; mName stays Nothing here.
    ''' </summary>
    Public Sub New(ByVal iModelObject As IQDDisplayable)
        ModelObject = iModelObject
    End Sub

    ''' <summary>
    ''' Used by subclasses whose text is fixed; they override ModelObject to return themselves, so
    ''' the type checks in Name and Text reach the formula-token branch and return this text.
    ''' </summary>
    Protected Sub New(ByVal iName As String)
        mName = iName
    End Sub
    ''' <summary>
    ''' Specifies whether technical names are displayed as text or in brackets
    ''' </summary>
    ''' <remarks>
    ''' Only valid for InfoObjects and Elements
    ''' </remarks>
    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
            If mTechnicalNamePresentation <> Value Then
                mTechnicalNamePresentation = Value
            End If
        End Set
    End Property

    Public Property EmptyToken() As QDbFormulaTokenEmpty
        Get
            Return mEmptyToken
        End Get
        Set(ByVal Value As QDbFormulaTokenEmpty)
            mEmptyToken = Value
        End Set
    End Property

    Public Property Deletable() As Boolean
        Get
            Return Me.mDeletable
        End Get
        Set(ByVal Value As Boolean)
            Me.mDeletable = Value
        End Set
    End Property

    ''' <summary>
    ''' Name of formula token.
    ''' </summary>
    Public Overridable ReadOnly Property Name() As String
        Get
            ' Branch order matters: the error token is tested before the generic formula token
            ' because it is a subclass of it, and a variable is tested before the generic
            ' named-object branch so it is wrapped in ampersands, e.g. a variable named V yields
            ' "&V&".
            Dim Obj As IQDDisplayable = ModelObject
            If Obj Is Nothing Then
                Return mName
            ElseIf TypeOf (Obj) Is QDbFormulaTokenError Then
                Return CType(Obj, QDbFormulaTokenError).Name
            ElseIf TypeOf (Obj) Is QDbFormulaToken Then
                Return mName
            ElseIf TypeOf (Obj) Is QDbVariable Then
                Return "&" & CType(Obj, QDbVariable).Name.Value & "&"
            ElseIf TypeOf (Obj) Is IQDNamedObject Then
                Return CType(Obj, IQDNamedObject).Name()
            ElseIf TypeOf (Obj) Is QDbFormulaOperator Then
                Return CType(Obj, QDbFormulaOperator).Name
            Else
                ' Any other object falls back to its collection key.
                Return Obj.Key
            End If
        End Get
    End Property
    ''' <summary>
    ''' text of formula token
    ''' </summary>
    Public Overridable ReadOnly Property Text() As String
        Get
            ' Elements and key-figure selections are quoted in single quotes, with their display
            ' text built from the technical name, the resolved text and
            ' mTechnicalNamePresentation. Operators use their name, plain key figures stay
            ' unquoted and everything else uses its key.
            Dim Result As String
            Dim FToken _
             As QDbFormulaToken = Nothing
            Dim Element As QDbElement = Nothing
            Dim SME As QDbStructureMemberSelection = Nothing
            Dim Kf As QDbKeyFigure = Nothing
            Dim rkf As QDbRestrictedKeyfigure = Nothing
            Dim ckf As QDbCalculatedKeyfigure = Nothing
            Dim fo As QDbFormulaOperator = Nothing
            Dim Obj As IQDDisplayable = ModelObject
            Result = ""
            If Obj Is Nothing Then
                Result = mName
            ElseIf TypeOf (Obj) Is QDbFormulaTokenError Then
                FToken = CType(Obj, QDbFormulaTokenError)
                Result = FToken.Text()
            ElseIf TypeOf (Obj) Is QDbFormulaToken Then
                FToken = CType(Obj, QDbFormulaToken)
                Result = FToken.mName
            ElseIf TypeOf (Obj) Is QDbStructureMemberSelection Then
                SME = CType(Obj, QDbStructureMemberSelection)
                ' A selection that is a key figure takes its technical name from the key figure
                ' but its text from the selection itself. If the key figure is none of the three
                ' handled types, Result remains "".
                If SME.IsKeyfigure Then
                    If TypeOf (SME.Keyfigure) Is QDbKeyFigure Then
                        Kf = CType(SME.Keyfigure, QDbKeyFigure)
                        Result = "'" & QDgGlobal.GetDisplayText(Kf.Name.Value, SME.Text.ValueResolvedPlain, Me.mTechnicalNamePresentation) & "'"
                    ElseIf TypeOf (SME.Keyfigure) Is QDbRestrictedKeyfigure Then
                        rkf = CType(SME.Keyfigure, QDbRestrictedKeyfigure)
                        Result = "'" & QDgGlobal.GetDisplayText(rkf.Name.Value, SME.Text.ValueResolvedPlain, Me.mTechnicalNamePresentation) & "'"
                    ElseIf TypeOf (SME.Keyfigure) Is QDbCalculatedKeyfigure Then
                        ckf = CType(SME.Keyfigure, QDbCalculatedKeyfigure)
                        Result = "'" & QDgGlobal.GetDisplayText(ckf.Name.Value, SME.Text.ValueResolvedPlain, Me.mTechnicalNamePresentation) & "'"
                    End If
                Else
                    ' A selection that is not a key figure is handled as a plain element, the same
                    ' way as the QDbElement branch below.
                    Element = CType(Obj, QDbElement)
                    Result = "'" & QDgGlobal.GetDisplayText(Element.Name.Value, Element.Text.ValueResolvedPlain, Me.mTechnicalNamePresentation) & "'"
                    ' When the chosen presentation yields only "[]", the element has no text, so
                    ' the text is rebuilt with Text presentation.
                    If Result = "'[]'" Then
                        'The member has no text so create new name without text part only with technical name
                        Result = "'" & QDgGlobal.GetDisplayText(Element.Name.Value, Element.Text.ValueResolvedPlain, QDeTechnicalNamePresentation.Text) & "'"
                    End If
                End If
            ElseIf TypeOf (Obj) Is QDbElement Then
                Element = CType(Obj, QDbElement)
                Result = "'" & QDgGlobal.GetDisplayText(Element.Name.Value, Element.Text.ValueResolvedPlain, Me.mTechnicalNamePresentation) & "'"
                If Result = "'[]'" Then
                    'The member has no text so create new name without text part only with technical name
                    Result = "'" & QDgGlobal.GetDisplayText(Element.Name.Value, Element.Text.ValueResolvedPlain, QDeTechnicalNamePresentation.Text) & "'"
                End If
            ElseIf TypeOf (Obj) Is QDbFormulaOperator Then
                fo = CType(Obj, QDbFormulaOperator)
                Result = fo.Name
            ElseIf TypeOf (Obj) Is QDbKeyFigure Then
                Kf = CType(Obj, QDbKeyFigure)
                ' Unlike elements, a bare key figure is not wrapped in quotes.
                Result = QDgGlobal.GetDisplayText(Kf.Name.Value, Kf.Text.ValueResolvedPlain, Me.mTechnicalNamePresentation)
            Else
                Result = Obj.Key
            End If
            ' Strips an empty bracket part left at either edge of a quoted text, e.g. "'[] Sales'"
            ' becomes "'Sales'" and "'Sales []'" becomes "'Sales'".
            If Result <> "" Then
                Result = Result.Replace("'[] ", "'")
                Result = Result.Replace(" []'", "'")
            End If
            Return Result
        End Get
    End Property



    Public Property StartPos() As Integer Implements ITokenSource.StartPos
        Get
            Return mStartPos
        End Get
        Set(ByVal Value As Integer)
            mStartPos = Value
        End Set
    End Property
    Public ReadOnly Property EndPos() As Integer Implements ITokenSource.EndPos
        Get
            ' Text is recomputed on every call; for StartPos 5 and Text "'Sales'" (7 characters),
            ' EndPos is 12.
            Return mStartPos + Me.Text.Length
        End Get
    End Property


    Public Overridable Property ModelObject() As IQDDisplayable
        Get
            Return mModelObject
        End Get
        Set(ByVal Value As IQDDisplayable)
            ' Reference comparison, so assigning the same object does nothing. Subclasses override
            ' this property to always return themselves and ignore the setter.
            If mModelObject Is Value Then Return
            mModelObject = Value

        End Set
    End Property
    ''' <summary>
    ''' not existing for FormulaToken, only for the display in the grid
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' All formula tokens belonging to this token
    ''' </summary>
    Public Property Tokens() As QDcFormulaToken
        Get
            Return mTokens
        End Get
        Set(ByVal Value As QDcFormulaToken)
            mTokens = Value
        End Set
    End Property

    ''' <summary>
    ''' Forwards the change details unchanged to OnRedisplayNecessary.
    ''' </summary>
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iChangeDetails As QDaChangeDetailEventArgs)
        OnRedisplayNecessary(iChangeDetails)
    End Sub

    ''' <summary>
    ''' Classifies the token by the model object's runtime type. Subclasses override this with fixed
    ''' answers, so the bracket, comma and empty branches here apply to a wrapper whose model object
    ''' is one of those tokens. iCalled is only passed on to CanBeUnary, to stop its look-back after
    ''' one empty token.
    ''' </summary>
    Public Overridable Function TokenType(Optional ByVal iCalled As Boolean = False) As QDeTokenType

        Dim Result As QDeTokenType = QDeTokenType.EMPTY
        Dim ModelObjectType As QDeTokenType = QDeTokenType.EMPTY
        Dim Obj As IQDDisplayable = ModelObject

        If TypeOf (Obj) Is QDbFormulaTokenEmpty Then
            Result = QDeTokenType.EMPTY
        ElseIf TypeOf (Obj) Is QDbFormulaTokenBracketOpen Then
            Result = QDeTokenType.OPENING_BRACKET
        ElseIf TypeOf (Obj) Is QDbFormulaTokenBracketClose Then
            Result = QDeTokenType.CLOSING_BRACKET
        ElseIf TypeOf (Obj) Is QDbFormulaTokenComma Then
            Result = QDeTokenType.COMMA
        ElseIf TypeOf (Obj) Is QDbFormulaTokenError Then
            ' A wrapper around an error token counts as an operand here, whereas the error token
            ' itself reports ERROR.
            Result = QDeTokenType.OPERAND
        ElseIf TypeOf (Obj) Is QDbValue Then
            Result = QDeTokenType.OPERAND
        ElseIf TypeOf (Obj) Is IQDNamedObject Then
            Result = QDeTokenType.OPERAND
        ElseIf TypeOf (Obj) Is QDbFormulaOperator Then
            ' A binary operator is first checked for a unary position; only otherwise does a
            ' priority of 1 to 4 pick the type, and a priority outside that range leaves EMPTY.
            Dim fo As QDbFormulaOperator = CType(Obj, QDbFormulaOperator)
            If fo.IsFunction Then
                Result = QDeTokenType.FUNCTION
            ElseIf fo.ParamCount = 1 Then
                'SignToken like min
                Result = QDeTokenType.OPERATOR_UNARY
            ElseIf Me.CanBeUnary(iCalled) Then
                Result = QDeTokenType.OPERATOR_UNARY
            ElseIf fo.Priority = 1 Then
                Result = QDeTokenType.OPERATOR_PRIO_1
            ElseIf fo.Priority = 2 Then
                Result = QDeTokenType.OPERATOR_PRIO_2
            ElseIf fo.Priority = 3 Then
                Result = QDeTokenType.OPERATOR_PRIO_3
            ElseIf fo.Priority = 4 Then
                Result = QDeTokenType.OPERATOR_PRIO_4
            End If

        End If
        Return Result
    End Function

    Private Function CanBeUnary(ByVal iCalled As Boolean) As Boolean
        ' IndexOf gives the position in the sibling collection. A token at index 0, or one not
        ' found (-1), is treated as first and may be unary.
        Dim iInd As Integer = Me.mTokens.IndexOf(Me)
        If iInd > 0 Then
            Dim FT As QDbFormulaToken = mTokens.Item(iInd - 1)
            ' Example: in "A * - B" the token before "-" is "*", which is binary because the token
            ' before it, A, is an operand, so "-" becomes unary; in "A - B" the token before "-"
            ' is an operand, so "-" stays binary. That token's TokenType may call its own
            ' CanBeUnary in turn, so the check recurses leftwards over chains of operators.
            If FT.TokenType(iCalled) <> QDeTokenType.EMPTY Then
                Select Case FT.TokenType()
                    Case QDeTokenType.OPERATOR_PRIO_1, _
                        QDeTokenType.OPERATOR_PRIO_2, _
                        QDeTokenType.OPERATOR_PRIO_3, _
                        QDeTokenType.OPERATOR_PRIO_4, _
                        QDeTokenType.COMMA, _
                        QDeTokenType.OPENING_BRACKET, _
                        QDeTokenType.OPERATOR_UNARY
                        Return True
                    Case Else
                        Return False
                End Select
            ElseIf iCalled = False Then
                ' An empty token in front is skipped once by asking the token before it; a second
                ' empty token in a row (iCalled True) ends the look-back with True.
                Return FT.CanBeUnary(True)
            Else
                Return True
            End If
        Else
            'first operator can be unary
            Return True
        End If
    End Function

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ' The base header is produced first, and then the view is filled from this token. The view
        ' must be a QDbViewToken, otherwise the cast throws InvalidCastException.
        Dim Result As QDeToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

        cView.ModelObject = ModelObject
        CType(cView, QDbViewToken).Token = Me

        cView.Name = Name
        cView.Text = Text

        Return Result

    End Function

    Friend Shared Function MeltTokens(ByVal iTokens As QDcFormulaToken) As QDcFormulaToken
        ' FTokens collects the current run of number pieces, and FTs is the result list.
        Dim FTokens As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        Dim bFirst As Boolean = True
        Dim aNewToken As QDbFormulaToken
        Dim FTs As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)

        ' A Nothing input yields an empty collection.
        If Not iTokens Is Nothing Then

            ' Consecutive tokens whose model object is a value or a decimal separator form one
            ' run, which is melted into a single constant token when a different token or the end
            ' is reached; other tokens are appended as they are. Example: pieces with texts "1",
            ' ".", "5", "+", "2" become three tokens: constant "1.5", "+" and constant "2".
            For Each FToken As QDbFormulaToken In iTokens

                If TypeOf (FToken.ModelObject) Is QDbValue OrElse TypeOf (FToken.ModelObject) Is QDbFormulaTokenDecimalSeparator Then
                    FTokens.Add(FToken)
                Else
                    If FTokens.Count > 0 Then
                        ' The run collection becomes the melted token's Tokens, so a fresh
                        ' collection is started for the next run.
                        aNewToken = MeltTokens(FTokens, True)
                        FTs.Add(aNewToken)
                        FTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
                    End If
                    'also for values new FormulaToken is necessary, because the values
                    'state is changed back and forth, pointing to constants or variables or infoobjects (INT)
                    aNewToken = New QDbFormulaToken(FToken.ModelObject)
                    aNewToken.Tokens = FTs
                    aNewToken.StartPos = FToken.StartPos
                    FTs.Add(FToken)
                End If
            Next

            ' Flushes a run that reaches the end of the input.
            If FTokens.Count > 0 Then
                aNewToken = MeltTokens(FTokens, True)
                FTs.Add(aNewToken)
            End If
        End If
        Return FTs
    End Function


    ''' <summary>
    ''' The Boolean parameter only distinguishes this overload from the public one and is never
    ''' read. Callers pass a non-empty run, because the first item supplies StartPos.
    ''' </summary>
    Private Shared Function MeltTokens(ByVal iTokens As QDcFormulaToken, ByVal iDummy As Boolean) As QDbFormulaToken

        Dim NewValue As String = ""

        For Each FToken As QDbFormulaToken In iTokens
            ' Concatenates the texts of the pieces without separators, which gives the number
            ' string.
            NewValue &= FToken.Text
        Next

        Dim aValue As IQDNamedObject = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, NewValue, QDmMetaBase.MetaFormula)
        Dim aFToken As New QDbFormulaToken(CType(aValue, IQDDisplayable))

        aFToken.StartPos = iTokens(0).StartPos
        ' The melted token keeps its pieces as its Tokens, not the surrounding result list.
        aFToken.Tokens = iTokens

        Return aFToken
    End Function

    Public Function HitTest(ByVal iCursorPosition As Long) As Boolean Implements ITokenSource.HitTest
        ' Both ends are inclusive, so a span of 5 to 12 accepts both 5 and 12, and a cursor
        ' exactly between two adjacent tokens hits both.
        If iCursorPosition < StartPos OrElse iCursorPosition > EndPos Then
            Return False
        End If
        Return True
    End Function

    Public Overrides ReadOnly Property _Debug() As String
        Get
            Dim Name As String

            ' Subclasses return themselves as model object, so their own Name is used instead of
            ' asking themselves for _Debug again.
            If Me Is ModelObject OrElse Not TypeOf (ModelObject) Is IQDDebugSupport Then
                Name = Me.Name
            Else
                Name = ModelObject._Debug
            End If

            Return String.Format("{0:10}: [{1}]", _
                                QDgDebug.DebugClassName(Me.GetType), _
                                Name)
        End Get
    End Property

    Public Shared Function FromTable(ByVal isCalc As Communication.RZX0.RSZ_X_CALC, _
                                     ByVal iElements As QDcElement, ByVal iOPER2 As Boolean) _
                             As QDbFormulaToken

        ' iOPER2 selects the second operand and its flag from the row; otherwise the first operand
        ' and its flag are used.
        If iOPER2 Then
            Return CreateValue(QDgEnum.ToOperandFlag(isCalc.O2FLG), isCalc.OPER2, iElements)
        Else
            Return CreateValue(QDgEnum.ToOperandFlag(isCalc.O1FLG), isCalc.OPER1, iElements)
        End If
    End Function

    Private Shared Function CreateValue(ByVal iValueFlag As QDeOperandFlag, ByVal iValue As String, ByVal iElements As QDcElement) As QDbFormulaToken
        'Token to string

        Dim R As QDbFormulaToken = Nothing
        Dim LC As IQDDisplayable = Nothing
        Dim E As QDbElement

        ' The Nil flag returns Nothing.
        Select Case iValueFlag
            Case QDeOperandFlag.Nil
                'result is already initialized

            Case QDeOperandFlag.BaseKeyfigure, QDeOperandFlag.Formula, QDeOperandFlag.Variable

                ' Base key figures, formulas and variables are looked up by key in the supplied
                ' element collection.
                LC = iElements.Item(iValue)
                If LC Is Nothing AndAlso iValue.Length = 25 Then
                    'suspected to be an infoobject member
                    'create element and take it
                    'reason: in logical structure member name only contains the tech name but no afo member
                    ' in case of a free char in characteristic structure a member node would be collected,
                    ' even it is not in the selected members of the char structure
                    ' this should be corrected at collection in structuremember in all areas
                    E = QDbElement.Load(QDeElementType.Nil, "", iValue, "")
                    ' A loaded element is added to iElements so that later lookups of the same key
                    ' find it; only keys of exactly 25 characters trigger the load.
                    If Not E Is Nothing Then
                        iElements.Add(E, True)
                        LC = E
                    End If
                End If
                ' An unresolved operand becomes an error token that keeps the raw value and flag,
                ' which ToTable writes back unchanged.
                If LC Is Nothing Then
                    R = New QDbFormulaTokenError(iValue, iValueFlag)
                Else
                    R = New QDbFormulaToken(LC)
                End If

            Case QDeOperandFlag.Constant
                LC = New QDbValue(iValue)
                R = New QDbFormulaToken(LC)

            Case QDeOperandFlag.InfoObject
                ' Whatever the catalog lookup returns is wrapped without a check, as is the
                ' operator lookup below.
                LC = QDgGlobal.InfoObjects.Item(iValue)
                R = New QDbFormulaToken(LC)

            Case QDeOperandFlag.Operator
                LC = QDbFormula.Operators.Item(iValue)
                R = New QDbFormulaToken(LC)

            Case QDeOperandFlag.Token
                ' The single-character structural tokens map to their own subclasses; any other
                ' string is logged and becomes an error token.
                Select Case iValue
                    Case "("
                        R = New QDbFormulaTokenBracketOpen()
                    Case ")"
                        R = New QDbFormulaTokenBracketClose()
                    Case ","
                        R = New QDbFormulaTokenComma()
                    Case "."
                        R = New QDbFormulaTokenDecimalSeparator()
                    Case Else
                        Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- Unknown O1FLG", "")
                        R = New QDbFormulaTokenError(iValue, iValueFlag)
                End Select

            Case Else
                ' An unknown flag is only traced, and the function returns Nothing.
                Log.Trace.Fail(QDgGlobal.DisplayClassAndMethod & "- Unknown O1FLG", "")

        End Select

        Return R
    End Function

    Friend Function ToTable(ByVal isCalc As Communication.RZX0.RSZ_X_CALC, _
                            ByVal iToTableInfo As QDbCopyInfo, _
                            ByVal iOPER2 As Boolean) As Boolean

        'Token to string
        Dim bOK As Boolean = True

        ' The row is always marked with "T" as OPERA, whichever side is written.
        isCalc.OPERA = "T"

        If iOPER2 Then
            isCalc.OPER2 = GetValue(ModelObject, iToTableInfo)
            ' The flag is derived from the model object's type through QDbFormulaLine.OperandFlag
            ' and converted to its table form.
            isCalc.O2FLG = QDgEnum.ToAbap(QDbFormulaLine.OperandFlag(ModelObject))
        Else
            isCalc.OPER1 = GetValue(ModelObject, iToTableInfo)
            isCalc.O1FLG = QDgEnum.ToAbap(QDbFormulaLine.OperandFlag(ModelObject))
            ' Only the first operand gets "T" when the converted flag is empty; an empty flag for
            ' the second operand is written as it is.
            If isCalc.O1FLG = "" Then
                isCalc.O1FLG = "T"
            End If
        End If

        ' Always returns True.
        Return bOK

    End Function

    Private Function GetValue(ByVal iValue As IQDCollectionEntry, ByVal iToTableInfo As QDbCopyInfo) As String

        Dim Result As String = ""

        ' Order matters: the error branch comes before the generic formula-token branch because
        ' the error token is a subclass. It writes its raw value, so a corrupt operand
        ' round-trips, while other tokens write their Name, e.g. "(" or ",".
        If TypeOf (iValue) Is QDbElement Then
            Result = QDgGlobal.GetValue(CType(iValue, QDbElement), iToTableInfo)
        ElseIf TypeOf (iValue) Is QDbFormulaTokenError Then
            Result = CType(iValue, QDbFormulaTokenError).mValue
        ElseIf TypeOf (iValue) Is QDbFormulaToken Then
            Result = CType(iValue, QDbFormulaToken).Name
        Else
            Result = GetValue(iValue)
        End If

        Return Result

    End Function

    Private Function GetValue(ByVal iValue As IQDCollectionEntry) As String

        Dim Result As String = ""

        ' Nothing yields ""; any other entry yields its key.
        If Not iValue Is Nothing Then
            Result = iValue.Key
        End If

        Return Result
    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

        ' For tokens whose collection parent is an element, the listed editing commands are
        ' allowed only when that element's access level is at least Read.
        If Not Me.Tokens Is Nothing AndAlso Not Me.Tokens.CollectionParent Is Nothing AndAlso TypeOf (Me.Tokens.CollectionParent) Is QDbElement Then
            'collect the result first
            Dim bForCommandRemoveAllowed As Boolean = (CType(Me.Tokens.CollectionParent, QDbElement).AccessAchieved >= QDeAccess.Read)

            'only specified commands are allowed for member formula tokens
            Select Case iCommand.Name
                Case "RemoveModelObject", "DeleteToken", "Delete", "Cut", "Copy", "Paste", "InsertToken"
                    'Do not allow to delete formula tokens of a deleted formula tokens
                    QDgGlobal.ToCommandAllowed(bForCommandRemoveAllowed, cResult)
            End Select
        End If

        ' Subclasses return themselves as model object, so delegating to ModelObject would call
        ' this method again. They, and wrappers of such tokens, go to the base implementation
        ' instead, while any other wrapped model object decides for itself.
        If TypeOf (Me.ModelObject) Is QDbFormulaToken Then
            'do the additional calculation in the MyBase call 
            MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
        ElseIf Not ModelObject Is Nothing Then
            ModelObject.CommandAllowed(iCommand, iCommandContext, cResult)
        End If

    End Sub


End Class


''' <summary>
''' Placeholder slot in a formula with the text " ". It is its own model object, always reports
''' EMPTY and is the target for pastes.
''' </summary>
Friend Class QDbFormulaTokenEmpty
    Inherits QDbFormulaToken

    ''' <summary>
    ''' Stored and returned only; nothing in this class reads it.
    ''' </summary>
    Private mParentToken As QDbFormulaToken

    Public Sub New()
        MyBase.New(" ")
    End Sub

    Public Property ParentToken() As QDbFormulaToken
        Get
            Return mParentToken
        End Get
        Set(ByVal Value As QDbFormulaToken)
            mParentToken = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return Me.mName
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return Me.mName
        End Get
    End Property

    ''' <summary>
    ''' The setter discards the value, so the type checks in the base class always see the empty
    ''' token itself.
    ''' </summary>
    Public Overloads Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)

        End Set
    End Property

    Public Overrides Function TokenType(Optional ByVal iCalled As Boolean = False) As QDeTokenType
        Return QDeTokenType.EMPTY
    End Function
    ''' <summary>
    ''' Tokens must be set, because the parent of its collection selects which extra menu group is
    ''' added.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        'allow paste
        'nothing to delete on empty token

        'actual allow insert is checked in PasteAllowed
        'If so allow InsertSelection command
        cPopupMenu = QDePopupMenu.Clipboard Or cPopupMenu

        If TypeOf (Me.Tokens.CollectionParent) Is QDbStructureMemberFormula Then
            cPopupMenu = QDePopupMenu.StructureMember Or cPopupMenu
        ElseIf TypeOf (Me.Tokens.CollectionParent) Is QDbCellFormula Then
            cPopupMenu = QDePopupMenu.CellNew Or cPopupMenu
        End If


        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    ''' <summary>
    ''' Paste, DeleteToken and the two new commands are set as allowed, and Cut, Copy and Delete as
    ''' denied; other commands keep their incoming result. The base call may still restrict commands
    ''' through the element access check.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "Paste"
                ToCommandAllowed(True, cResult)
            Case "DeleteToken"
                ToCommandAllowed(True, cResult)
            Case "Cut", "Copy", "Delete" 'Copy and Delete is done in Tree
                ToCommandAllowed(False, cResult)
            Case "NewSelection", "NewFormula"
                ToCommandAllowed(True, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

        Dim L As QDeRelativePositions

        ' Elements, values, formula tokens and operators may be pasted on or below this token; for
        ' any other source, or when no source is available, L keeps its default value.
        If cPasteInfo.SourceAvailable Then
            If cPasteInfo.SourceIsElement() OrElse _
                cPasteInfo.SourceIsValueType() OrElse _
                TypeOf cPasteInfo.Source Is QDbFormulaToken OrElse _
                TypeOf cPasteInfo.Source Is QDbFormulaOperator Then
                L = QDeRelativePositions.OnAndBelow
            End If
        End If

        Return L
    End Function

    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, _
                           ByVal iRelativePosition As QDeRelativePositions, _
                           ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim ICI As QDbCommandInsertToken = Nothing
        Dim ICD As QDbCommandDeleteToken = Nothing
        Dim CC As QDbCommandContext = Nothing

        Dim FTC As QDbFormula = Nothing
        Dim iSrcView As IQDView
        Dim lOT As Integer
        Dim aViewToken As QDbViewToken = Nothing
        Dim newToken As QDbFormulaToken
        Dim iSrcViews As QDcView
        iSrcView = Nothing
        lOT = 0
        newToken = Nothing

        ' The formula is taken from the editor of the current command window, which must be a
        ' QDfEditElement whose DetailEditor is a QDuFormula.
        FTC = CType(CType(iPasteInfo.ApplicationData.CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula

        ICI = CType(iPasteInfo.ApplicationData.CurrentCommandManager.CommandGet("InsertToken"), QDbCommandInsertToken)

        ' The first source view is inserted directly after this empty token, and each further view
        ' is inserted after the token added before it, so a multiple selection keeps its order. A
        ' source that would make the formula refer to itself is rejected with error message 14 and
        ' skipped, and empty tokens are never inserted.
        If iPasteInfo.SourceViews.Count > 0 Then
            iSrcView = iPasteInfo.SourceViews.Item(lOT)

            If Not ICI.IsCircularReference(FTC, iSrcView.ModelObject) Then
                If Not TypeOf (iSrcView.ModelObject) Is QDbFormulaTokenEmpty Then
                    ' insert at current position, but convert element to new type of Elementholder if necessary
                    ' EditPosition "after" means append to the right side of the operator or brackets
                    FTC.CurrentToken = ICI.InsertToken(Me, QDeEditPosition.after, iSrcView.ModelObject)
                    newToken = FTC.CurrentToken
                    FTC.EditPosition = QDeEditPosition.after
                    ' Called after each insert, before the next insert reads CurrentToken.
                    FTC.ProcessEmptyTokens()
                End If
            Else
                QDbMessageManager.Message(QDeAreaType.Nil, _
                                    QDeMessageType.Error, _
                                  14, "R9E", iSrcView.ModelObject.Text, "", "", "", False)
            End If

            If iPasteInfo.SourceViews.Count > 1 Then
                For lOT = 1 To iPasteInfo.SourceViews.Count - 1
                    iSrcView = iPasteInfo.SourceViews.Item(lOT)

                    If Not ICI.IsCircularReference(FTC, iSrcView.ModelObject) Then
                        If Not TypeOf (iSrcView.ModelObject) Is QDbFormulaTokenEmpty Then
                            ' insert at current position, but convert element to new type of Elementholder if necessary
                            If FTC.CurrentToken Is Nothing Then
                                ' If nothing has been inserted yet, for example because the first
                                ' source was circular or empty, insertion starts from the
                                ' formula's first token.
                                FTC.CurrentToken = FTC.Tokens(0)
                            End If
                            ' An empty current token is the anchor itself; a real token is
                            ' anchored through its EmptyToken.
                            If TypeOf (FTC.CurrentToken) Is QDbFormulaTokenEmpty Then
                                FTC.CurrentToken = ICI.InsertToken(FTC.CurrentToken, QDeEditPosition.after, iSrcView.ModelObject)
                            Else
                                FTC.CurrentToken = ICI.InsertToken(FTC.CurrentToken.EmptyToken, QDeEditPosition.after, iSrcView.ModelObject)
                            End If
                            newToken = FTC.CurrentToken
                            'EditPosition "after" means append to the right side of the operator or brackets
                            FTC.EditPosition = QDeEditPosition.after
                            FTC.ProcessEmptyTokens()
                        End If
                    Else
                        QDbMessageManager.Message(QDeAreaType.Nil, _
                                            QDeMessageType.Error, _
                                          14, "R9E", iSrcView.ModelObject.Text, "", "", "", False)
                    End If
                Next

            End If
        End If

        ' For a cut from token views, the sources are removed through the DeleteToken command
        ' after the inserts, excluding empty tokens, so the new tokens already exist when the old
        ' ones go.
        If iPasteInfo.IsCut AndAlso TypeOf (iPasteInfo.SourceView) Is QDbViewToken Then
            'delete the views we have pasted before
            'not the given iPAsteInfo-views must be deleted!

            'this ensures that the multiple selection is handled correct, too
            iSrcViews = New QDcView(QDgGlobal.DisplayClassAndMethod & "- DeleteViews")
            ' The loop casts each source view to QDbViewToken, so all of them must be token views.
            For Each aViewToken In iPasteInfo.SourceViews
                'do not delete empty tokens
                If Not TypeOf (aViewToken.Token) Is QDbFormulaTokenEmpty Then
                    iSrcViews.Add(aViewToken, False)
                End If
            Next
            CC = New QDbCommandContext(QDeAreaType.FormulaEdit, iSrcViews)
            ICD = CType(iPasteInfo.ApplicationData.CurrentCommandManager.CommandGet("DeleteToken", CC), QDbCommandDeleteToken)
            ICD.DeleteToken(FTC)
            'Set current token again, because QDbCommandDeleteToken can reset it to another token
            FTC.CurrentToken = newToken
        End If

        ' Post-processing, clearing the clipboard and refreshing the command states also run when
        ' there was no source view, and the function always reports success.
        iPasteInfo.ApplicationData.CurrentCommandManager.CommandPostprocessing(ICI)

        iPasteInfo.ApplicationData.CurrentCommandManager.Clipboard = Nothing
        iPasteInfo.ApplicationData.CurrentCommandManager.UpdateAllCommandStates(iPasteInfo.ApplicationData.CurrentCommandManager.CurrentCommandContext)
        Return True
    End Function

End Class

''' <summary>
''' Fixed "." token that counts as an operand, so MeltTokens can join it with neighbouring values
''' into one number.
''' </summary>
Friend Class QDbFormulaTokenDecimalSeparator
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New(".")
    End Sub
    Public Overrides Function TokenType(Optional ByVal iCalled As Boolean = False) As QDeTokenType
        Return QDeTokenType.OPERAND
    End Function
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "."
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return "."
        End Get
    End Property

    Public Overloads Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)

        End Set
    End Property

End Class

''' <summary>
''' Fixed "(" token; because it is its own model object, the base Name and Text return mName.
''' </summary>
Friend Class QDbFormulaTokenBracketOpen
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New("(")
    End Sub
    Public Overloads Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)

        End Set
    End Property
    Public Overrides Function TokenType(Optional ByVal iCalled As Boolean = False) As QDeTokenType
        Return QDeTokenType.OPENING_BRACKET
    End Function
End Class

''' <summary>
''' Fixed ")" token; because it is its own model object, the base Name and Text return mName.
''' </summary>
Friend Class QDbFormulaTokenBracketClose
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New(")")
    End Sub
    Public Overloads Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)

        End Set
    End Property
    Public Overrides Function TokenType(Optional ByVal iCalled As Boolean = False) As QDeTokenType
        Return QDeTokenType.CLOSING_BRACKET
    End Function
End Class

''' <summary>
''' Fixed "," token separating function arguments; because it is its own model object, the base Name
''' and Text return mName.
''' </summary>
Friend Class QDbFormulaTokenComma
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New(",")
    End Sub
    Public Overloads Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)

        End Set
    End Property
    Public Overrides Function TokenType(Optional ByVal iCalled As Boolean = False) As QDeTokenType
        Return QDeTokenType.COMMA
    End Function
End Class

''' <summary>
''' Represents an operand that could not be resolved; it keeps the raw value and operand flag so
''' that its text can show them and ToTable can write them back.
''' </summary>
Friend Class QDbFormulaTokenError
    Inherits QDbFormulaToken

    Friend mValue As String = ""
    Public mValueFlag As QDeOperandFlag = QDeOperandFlag.Nil

    ''' <summary>
    ''' Without arguments, the value stays "" and the flag stays Nil.
    ''' </summary>
    Public Sub New()
        MyBase.New("ERROR")
    End Sub

    Public Sub New(ByVal iValue As String, ByVal iValueFlag As QDeOperandFlag)
        MyBase.New("ERROR")
        mValue = iValue
        mValueFlag = iValueFlag
    End Sub

    Public Overloads Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)

        End Set
    End Property
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ERROR"
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            '!ERROR! Formula Token is corrupt. (E05/559)
            Const cMsgType As String = "!{0}!"
            ' The flag name and raw value become the two template arguments, and the text returned
            ' by the text pool is wrapped in exclamation marks through the "!{0}!" format.
            Const cMsgId As String = "559"
            Const cMsgText As String = "&1 '&2' is corrupt"
            Dim sArgs(1) As String
            sArgs(0) = Me.mValueFlag.ToString()
            sArgs(1) = Me.mValue
            Return String.Format(cMsgType, QDgGlobal.TextPool(cMsgId, cMsgText, sArgs))
        End Get
    End Property


    Public Overrides Function TokenType(Optional ByVal iCalled As Boolean = False) As QDeTokenType
        Return QDeTokenType.ERROR
    End Function

    ''' <summary>
    ''' Offers only token deletion and does not call the base, so no other menu entries are added.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = QDePopupMenu.DeleteToken Or cPopupMenu
    End Sub

    ''' <summary>
    ''' Only DeleteToken is allowed, and every other command is denied, before the base checks run.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "DeleteToken"
                QDgGlobal.ToCommandAllowed(True, cResult)
            Case Else
                QDgGlobal.ToCommandAllowed(False, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

End Class
