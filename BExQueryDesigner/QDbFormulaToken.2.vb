' Wraps one item of a formula as an editable token with a display text and a character position.
' The item is either a model object (an element, key figure, variable, operator or value) or a
' fixed piece such as a bracket, which the subclasses supply. Each token lives in a
' QDcFormulaToken collection. TokenType classifies a token for parsing by looking at the token
' before it in that collection, walking back over empty tokens, so unary plus and minus can be
' told from binary ones. MeltTokens rebuilds a list so that runs of value and decimal-separator
' tokens become single constant tokens. FromTable and ToTable convert between tokens and the
' operand fields of a calculation communication row.
Imports dramevel.bi.et.common.appl.Log
Imports dramevel.bi.et.Communication

Friend Class QDbFormulaToken
    Inherits QDbModelBase
    Implements dramevel.bi.et.BExCommon.FormulaParser.ITokenSource

#Region " Constructors "
    ''' <summary>
    ''' Builds a token that displays the given model object; Name and Text are derived from that
    ''' object on every access, not stored.
    ''' </summary>
    Public Sub New(ByVal iModelObject As IQDDisplayable)
        Me.ModelObject = iModelObject
    End Sub

    ''' <summary>
    ''' Builds a token without a model object whose Name and Text come from the given string; the
    ''' subclasses use it for their fixed text such as "(" or " ".
    ''' </summary>
    Protected Sub New(ByVal iName As String)
        mName = iName
    End Sub

#End Region

#Region " Members "
    ' Eigenschaft, ob technische Namen angezeigt werden sollen
    ' Wird von QDuFormula gesetzt
    Protected mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Text
    ''' <summary>
    ''' Text reads this on every access for elements and key figures, so a change shows up the next
    ''' time Text is read; the setter assigns only when the value differs.
    ''' </summary>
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

    Private mEmptyToken As QDbFormulaTokenEmpty
    ''' <summary>
    ''' Blank token that follows this token; QDbFormulaTokenEmpty.Paste inserts further pasted
    ''' tokens after it when the current token is not itself empty.
    ''' </summary>
    Public Property EmptyToken() As QDbFormulaTokenEmpty
        Get
            Return mEmptyToken
        End Get
        Set(ByVal Value As QDbFormulaTokenEmpty)
            mEmptyToken = Value
        End Set
    End Property

    ' Leere Operanden sind normalerweise nicht löschbar.
    ' Der letzte Operand einer Formel ist jedoch löschbar. Die Formel wird dann zu einem Konstanten Wert.
    Protected mDeletable As Boolean = True
    Public Property Deletable() As Boolean
        Get
            Return mDeletable
        End Get
        Set(ByVal Value As Boolean)
            mDeletable = Value
        End Set
    End Property

    ''' <summary>
    ''' Each branch picks the identifying string for one kind of model object. The error case must
    ''' come before the general token case, since an error token is also a QDbFormulaToken. With no
    ''' model object, or with a token as model, the stored name is used. Variables are framed in
    ''' ampersands, so a variable named V1 gives "&amp;V1&amp;". Anything not matched falls back to
    ''' Key.
    ''' </summary>
    Public Overridable ReadOnly Property Name() As String
        Get
            Dim lModel As IQDDisplayable = ModelObject

            If lModel Is Nothing Then
                Return mName
            ElseIf TypeOf lModel Is QDbFormulaTokenError Then
                Return CType(lModel, QDbFormulaTokenError).Name
            ElseIf TypeOf lModel Is QDbFormulaToken Then
                Return mName
            ElseIf TypeOf lModel Is QDbVariable Then
                Return "&" & CType(lModel, QDbVariable).Name.Value & "&"
            ElseIf TypeOf lModel Is IQDNamedObject Then
                Return CType(lModel, IQDNamedObject).Name
            ElseIf TypeOf lModel Is QDbFormulaOperator Then
                Return (CType(lModel, QDbFormulaOperator)).Name
            Else
                Return lModel.Key
            End If
        End Get
    End Property

    ''' <summary>
    ''' Elements and structure members are wrapped in single quotes; plain key figures, operators
    ''' and keys are not. Error tokens show their own Text, and other tokens show their stored name.
    ''' </summary>
    Public Overridable ReadOnly Property Text() As String
        Get
            Dim lModel As IQDDisplayable = ModelObject
            Dim lObject As QDbFormulaToken = Nothing
            Dim lResult As String = ""

            Dim lElement As QDbElement = Nothing
            Dim lStructureMember As QDbStructureMemberSelection = Nothing
            Dim lBaseKeyfigure As QDbKeyFigure = Nothing
            Dim lRestrictedKeyfigure As QDbRestrictedKeyfigure = Nothing
            Dim lCalculatedKeyfigure As QDbCalculatedKeyfigure = Nothing
            Dim lOperator As QDbFormulaOperator = Nothing

            If lModel Is Nothing Then
                lResult = mName
            ElseIf TypeOf lModel Is QDbFormulaTokenError Then
                lObject = CType(lModel, QDbFormulaTokenError)
                lResult = lObject.Text
            ElseIf TypeOf lModel Is QDbFormulaToken Then
                lObject = CType(lModel, QDbFormulaToken)
                lResult = lObject.mName
            Else
                ' Structure members must be tested before the general QDbElement branch, because
                ' they are elements too; the non-key-figure case casts them to QDbElement.
                If TypeOf lModel Is QDbStructureMemberSelection Then
                    lStructureMember = CType(lModel, QDbStructureMemberSelection)
                    ' For a key figure member, the technical name comes from the key figure but
                    ' the description from the member's own selection text, so a member with its
                    ' own text shows that text.
                    If lStructureMember.IsKeyfigure Then
                        If TypeOf lStructureMember.Keyfigure Is QDbKeyFigure Then
                            lBaseKeyfigure = CType(lStructureMember.Keyfigure, QDbKeyFigure)
                            lResult = "'" & QDgGlobal.GetDisplayText(lBaseKeyfigure.Name.Value, CType(lStructureMember, QDbSelection).Text.ValueResolvedPlain(), mTechnicalNamePresentation) & "'"
                        ElseIf TypeOf lStructureMember.Keyfigure Is QDbRestrictedKeyfigure Then
                            lRestrictedKeyfigure = CType(lStructureMember.Keyfigure, QDbRestrictedKeyfigure)
                            lResult = "'" & QDgGlobal.GetDisplayText(lRestrictedKeyfigure.Name.Value, CType(lStructureMember, QDbSelection).Text.ValueResolvedPlain(), mTechnicalNamePresentation) & "'"
                        ElseIf TypeOf lStructureMember.Keyfigure Is QDbCalculatedKeyfigure Then
                            lCalculatedKeyfigure = CType(lStructureMember.Keyfigure, QDbCalculatedKeyfigure)
                            lResult = "'" & QDgGlobal.GetDisplayText(lCalculatedKeyfigure.Name.Value, CType(lStructureMember, QDbSelection).Text.ValueResolvedPlain(), mTechnicalNamePresentation) & "'"
                        End If
                    Else
                        lElement = CType(lModel, QDbElement)
                        lResult = "'" & QDgGlobal.GetDisplayText(lElement.Name.Value, lElement.Text.ValueResolvedPlain(), mTechnicalNamePresentation) & "'"
                        ' When the chosen presentation yields only "[]" (quoted result "'[]'"),
                        ' the text is built again with the Text presentation so the token does not
                        ' show an empty bracket pair.
                        If lResult = "'[]'" Then
                            lResult = "'" & QDgGlobal.GetDisplayText(lElement.Name.Value, lElement.Text.ValueResolvedPlain(), QDeTechnicalNamePresentation.Text) & "'"
                        End If
                    End If
                ElseIf TypeOf lModel Is QDbElement Then
                    lElement = CType(lModel, QDbElement)
                    lResult = "'" & QDgGlobal.GetDisplayText(lElement.Name.Value, lElement.Text.ValueResolvedPlain(), mTechnicalNamePresentation) & "'"
                    If lResult = "'[]'" Then    ' Problem, if no name is avialable for infoobject
                        lResult = "'" & QDgGlobal.GetDisplayText(lElement.Name.Value, lElement.Text.ValueResolvedPlain(), QDeTechnicalNamePresentation.Text) & "'"
                    End If
                ElseIf TypeOf lModel Is QDbFormulaOperator Then
                    lOperator = CType(lModel, QDbFormulaOperator)
                    lResult = lOperator.Name
                ElseIf TypeOf lModel Is QDbKeyFigure Then
                    lBaseKeyfigure = CType(lModel, QDbKeyFigure)
                    lResult = QDgGlobal.GetDisplayText(lBaseKeyfigure.Name.Value, lBaseKeyfigure.Text.ValueResolvedPlain(), mTechnicalNamePresentation)
                Else
                    lResult = lModel.Key
                End If
            End If

            ' Removes an empty bracket pair left at either end inside the quotes, e.g. "'[]
            ' Sales'" becomes "'Sales'" and "'Sales []'" becomes "'Sales'".
            If lResult <> "" Then
                lResult = lResult.Replace("'[] ", "'")
                lResult = lResult.Replace(" []'", "'")
            End If
            Return lResult
        End Get
    End Property

    Protected mStartPos As Integer
    Public Property StartPos() As Integer
        Get
            Return mStartPos
        End Get
        Set(ByVal Value As Integer)
            mStartPos = Value
        End Set
    End Property

    ''' <summary>
    ''' Computed from the current Text, so it moves when Text changes, for example after a
    ''' presentation switch. StartPos 4 with Text "'Sales'" (7 characters) gives 11.
    ''' </summary>
    Public ReadOnly Property EndPos() As Integer
        Get
            Return mStartPos + Text.Length
        End Get
    End Property

    Protected mModelObject As IQDDisplayable
    ''' <summary>
    ''' This is also how the parser sees the token through ITokenSource. The bracket, comma,
    ''' separator, error and empty subclasses override it to return the token itself and ignore
    ''' assignments.
    ''' </summary>
    Public Overridable Property ModelObject() As IQDDisplayable Implements dramevel.bi.et.BExCommon.FormulaParser.ITokenSource.ModelObject
        Get
            Return mModelObject
        End Get
        Set(ByVal Value As IQDDisplayable)
            If mModelObject IsNot Value Then
                mModelObject = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returning Nothing means a token reports no dependent objects to the base class.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    ' Collection of tokens; the parent of this token
    Private mTokens As QDcFormulaToken
    ''' <summary>
    ''' CanBeUnary finds the previous token through this collection. CommandAllowed and the empty
    ''' token's ContextMenu read its CollectionParent. It must be set before those are used.
    ''' </summary>
    Public Property Tokens() As QDcFormulaToken
        Get
            Return mTokens
        End Get
        Set(ByVal Value As QDcFormulaToken)
            mTokens = Value
        End Set
    End Property
#End Region

#Region " Event Handler "
    ' Perform Redisplay
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iChangeDetails As QDaChangeDetailEventArgs)
        ' Forwards a change notification from a watched object as this token's own redisplay
        ' request.
        OnRedisplayNecessary(iChangeDetails)
    End Sub
#End Region

    ''' <summary>
    ''' Operators are checked in this order: functions first, then one-parameter operators as unary,
    ''' and for the rest priority 1 to 4 selects the OPERATOR_PRIO value. When the token may start
    ''' an operand (CanBeUnary), "+" and "-" are reported as unary. In "3 * -2" the "-" follows "*"
    ''' and is unary, while in "3 - 2" it follows an operand and gets its priority type.
    ''' Non-operators count as operands when they are named objects or when their Name starts with a
    ''' digit.
    ''' </summary>
    Public Overridable Function TokenType() As QDeTokenType
        If TypeOf ModelObject Is QDbFormulaOperator Then
            Dim lModelOperator As QDbFormulaOperator = CType(ModelObject, QDbFormulaOperator)

            If lModelOperator.IsFunction Then
                Return QDeTokenType.FUNCTION
            ElseIf Not lModelOperator.IsFunction AndAlso lModelOperator.ParamCount = 1 Then
                Return QDeTokenType.OPERATOR_UNARY
            ElseIf Not Me.CanBeUnary Then
                Select Case lModelOperator.Priority
                    Case 1
                        Return QDeTokenType.OPERATOR_PRIO_1
                    Case 2
                        Return QDeTokenType.OPERATOR_PRIO_2
                    Case 3
                        Return QDeTokenType.OPERATOR_PRIO_3
                    Case 4
                        Return QDeTokenType.OPERATOR_PRIO_4
                End Select
            Else ' Can Be Unary -> Plus and Minus has to be declared unary
                If (lModelOperator.ParamCount = 1 AndAlso Not lModelOperator.IsFunction) OrElse _
                lModelOperator.Name = "+" OrElse _
                lModelOperator.Name = "-" Then Return QDeTokenType.OPERATOR_UNARY

                Select Case lModelOperator.Priority
                    Case 1
                        Return QDeTokenType.OPERATOR_PRIO_1
                    Case 2
                        Return QDeTokenType.OPERATOR_PRIO_2
                    Case 3
                        Return QDeTokenType.OPERATOR_PRIO_3
                    Case 4
                        Return QDeTokenType.OPERATOR_PRIO_4
                End Select
            End If
        Else
            If (TypeOf ModelObject Is IQDNamedObject) Then ' Sind alle im Namen gekapselt
                Return QDeTokenType.OPERAND
            Else
                If Me.CanBeUnary Then         ' Der erste Operand  hat als Namen
                    If TypeOf ModelObject Is QDbFormulaOperator Then
                        Return QDeTokenType.OPERATOR_UNARY ' das 1-stellige Minus 
                    ElseIf InStr(1, "0123456789", Name.Substring(0, 1)) <> 0 Then
                        Return QDeTokenType.OPERAND
                    End If

                ElseIf InStr(1, "0123456789", Name.Substring(0, 1)) <> 0 Then
                    Return QDeTokenType.OPERAND
                End If

            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True at the start of the list and after any operator, a comma or an opening bracket;
    ''' it returns False after anything else. A token missing from Tokens gets index -1 and is
    ''' treated like the first token.
    ''' </summary>
    Private Function CanBeUnary() As Boolean
        Dim lPreviousToken As QDbFormulaToken
        Dim ldummy As Integer = mTokens.IndexOf(Me)

        If ldummy > 0 Then
            lPreviousToken = mTokens.Item(ldummy - 1)

            ' Reading the previous token's TokenType may call CanBeUnary again on that token, so
            ' the check can walk further back through the list.
            If lPreviousToken.TokenType <> QDeTokenType.EMPTY Then
                Select Case lPreviousToken.TokenType
                    Case QDeTokenType.OPERATOR_UNARY
                        Return True
                    Case QDeTokenType.OPERATOR_PRIO_1
                        Return True
                    Case QDeTokenType.OPERATOR_PRIO_2
                        Return True
                    Case QDeTokenType.OPERATOR_PRIO_3
                        Return True
                    Case QDeTokenType.OPERATOR_PRIO_4
                        Return True
                    Case QDeTokenType.COMMA
                        Return True
                    Case QDeTokenType.OPENING_BRACKET
                        Return True
                    Case Else
                        Return False
                End Select
            Else
                ' Empty tokens are transparent: the token before them decides. So "*", blank, "-"
                ' still makes the "-" unary.
                Return lPreviousToken.CanBeUnary
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The base header runs first, then the view is filled from this token. The view must be a
    ''' QDbViewToken, since it is cast to one to link it back to this token. Name and Text are
    ''' copied at this moment, so later changes need another display pass.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim cRes As QDeToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

        cView.ModelObject = Me.ModelObject
        CType(cView, QDbViewToken).Token = Me
        cView.Name = Me.Name
        cView.Text = Me.Text

        Return cRes
    End Function

    ' Melt value and / or separator tokens to strings
    ' Erzeugt eine neue formale Liste von Formeltoken aus der gegebenen
    Friend Shared Function MeltTokens(ByVal iTokens As QDcFormulaToken) As QDcFormulaToken
        Dim lTokensTemp As QDcFormulaToken
        Dim lTokensDst As QDcFormulaToken
        Dim lToken As IQDDisplayable
        Dim lTokenItem As QDbFormulaToken
        Dim lTokenNew As QDbFormulaToken
        Dim lFirst As Boolean = True

        lTokensTemp = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        lTokensDst = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)

        If Not iTokens Is Nothing Then
            For Each lTokenItem In iTokens
                lToken = lTokenItem.ModelObject
                If TypeOf lToken Is QDbValue _
                    OrElse TypeOf lToken Is QDbFormulaTokenDecimalSeparator Then
                    lTokensTemp.Add(lTokenItem)
                Else
                    If lTokensTemp.Count > 0 Then
                        lTokenNew = MeltTokens(lTokensTemp, True)
                        lTokensDst.Add(lTokenNew)
                        ' A fresh collection starts after each run because the melted token keeps
                        ' the run as its own Tokens.
                        lTokensTemp = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
                    End If
                    lTokenNew = New QDbFormulaToken(lTokenItem.ModelObject)
                    lTokenNew.Tokens = lTokensDst
                    lTokenNew.StartPos = lTokenItem.StartPos
                    lTokensDst.Add(lTokenItem)
                End If
            Next

            ' Flushes a run that reaches the end of the list, such as the "2" in the example
            ' above.
            If lTokensTemp.Count > 0 Then
                lTokenNew = MeltTokens(lTokensTemp, True)
                lTokensDst.Add(lTokenNew)
            End If
        End If

        Return lTokensDst
    End Function

    ''' <summary>
    ''' Joins the Text of every token in the run and creates a constant value from it against the
    ''' formula meta characteristic. The new token starts at the first run token's position and
    ''' keeps the run as its Tokens. The run must not be empty, since item 0 is read. The Boolean
    ''' only gives this overload its own signature.
    ''' </summary>
    Private Shared Function MeltTokens(ByVal iTokens As QDcFormulaToken, ByVal iDummy As Boolean) As QDbFormulaToken
        Dim lText As String = ""
        Dim lToken As QDbFormulaToken
        Dim lConstant As IQDNamedObject
        Dim lNewToken As QDbFormulaToken

        For Each lToken In iTokens
            lText &= lToken.Text
        Next
        lConstant = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, lText, CType(QDmMetaBase.MetaFormula, QDbCharacteristic))
        lNewToken = New QDbFormulaToken(CType(lConstant, IQDDisplayable))
        lNewToken.StartPos = iTokens.Item(0).StartPos
        lNewToken.Tokens = iTokens

        Return lNewToken
    End Function

    ''' <summary>
    ''' Both ends are inclusive, so with StartPos 4 and EndPos 11 cursor positions 4 through 11 hit,
    ''' including the position just after the last character.
    ''' </summary>
    Public Function HitTest(ByVal iCursorPosition As Long) As Boolean
        If iCursorPosition < StartPos OrElse iCursorPosition > EndPos Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Prefers the model object's debug text, except when the model object is this token itself (as
    ''' in the fixed-text subclasses), where that would read this property again.
    ''' </summary>
    Public Overrides ReadOnly Property _Debug() As String
        Get
            Dim lName As String
            If Not (Me Is ModelObject) AndAlso TypeOf ModelObject Is IQDDebugSupport Then
                lName = ModelObject._Debug
            Else
                lName = Me.Name
            End If
            Return String.Format("{0:10}: [{1}]", QDgDebug.DebugClassName(Me.GetType), lName)
        End Get
    End Property

#Region " Copy To Table "
    ' Create a new token from a Communication Table
    ' Wird nicht aufgerufen, RZX0?
    Public Shared Function FromTable(ByVal isCalc As Communication.RZX0.RSZ_X_CALC, _
        ByVal iElements As QDcElement, _
        ByVal iOPER2 As Boolean) As QDbFormulaToken

        ' Chooses the second operand fields OPER2 and O2FLG or the first ones OPER1 and O1FLG; the
        ' flag decides how CreateValue reads the stored value.
        If iOPER2 Then
            ' New Token is the 2nd operand
            Return CreateValue(QDgEnum.ToOperandFlag(isCalc.O2FLG), _
                isCalc.OPER2, _
                iElements)
        Else
            Return CreateValue(QDgEnum.ToOperandFlag(isCalc.O1FLG), _
                isCalc.OPER1, _
                iElements)
        End If
    End Function

    ' Create a new token
    Private Shared Function CreateValue(ByVal iValueFlag As QDeOperandFlag, _
    ByVal iValue As String, _
    ByVal iElements As QDcElement) As QDbFormulaToken
        ' The operand flag selects the kind of token. Nil returns Nothing. An unknown flag also
        ' returns Nothing, after Trace.Fail. A reference that cannot be resolved becomes a
        ' QDbFormulaTokenError that keeps the raw value and flag.
        Dim lToken As QDbFormulaToken = Nothing
        Dim lModelObject As IQDDisplayable = Nothing

        Select Case iValueFlag
            Case QDeOperandFlag.Nil
                ' no operand value
            Case QDeOperandFlag.BaseKeyfigure, _
                QDeOperandFlag.Formula, _
                QDeOperandFlag.Variable
                ' Key figures, formulas and variables are looked up by key in iElements. A missing
                ' 25-character value is loaded with QDbElement.Load and added to iElements, so a
                ' later operand with the same value finds it directly.
                lModelObject = iElements.Item(iValue)
                If lModelObject Is Nothing AndAlso iValue.Length = 25 Then
                    Dim lElement As QDbElement = QDbElement.Load(QDeElementType.Nil, "", iValue, "")
                    If lElement IsNot Nothing Then
                        iElements.Add(lElement, True)
                        lModelObject = lElement
                    End If
                End If
                If lModelObject Is Nothing Then
                    lToken = New QDbFormulaTokenError(iValue, iValueFlag)
                Else
                    lToken = New QDbFormulaToken(lModelObject)
                End If
            Case QDeOperandFlag.Constant
                lModelObject = New QDbValue(iValue)
                lToken = New QDbFormulaToken(lModelObject)
            Case QDeOperandFlag.InfoObject
                lModelObject = QDgGlobal.InfoObjects.Item(iValue)
                lToken = New QDbFormulaToken(lModelObject)
            Case QDeOperandFlag.Operator
                lModelObject = CType(QDbFormula.Operators.Item(iValue), IQDDisplayable)
                lToken = New QDbFormulaToken(lModelObject)
            Case QDeOperandFlag.Token
                ' Fixed tokens are chosen by comparing the stored text with the subclass
                ' constants, e.g. "(" gives a QDbFormulaTokenBracketOpen. Unknown text gives an
                ' error token after Debug.Fail.
                Select Case iValue
                    Case QDbFormulaTokenBracketOpen.BRACKET_OPEN
                        lToken = New QDbFormulaTokenBracketOpen
                    Case QDbFormulaTokenBracketClose.BRACKET_CLOSE
                        lToken = New QDbFormulaTokenBracketClose
                    Case QDbFormulaTokenComma.COMMA
                        lToken = New QDbFormulaTokenComma
                    Case QDbFormulaTokenDecimalSeparator.DECIMAL_SEPARATOR
                        lToken = New QDbFormulaTokenDecimalSeparator
                    Case Else
                        Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- Unknown O1FLG", "")
                        lToken = New QDbFormulaTokenError(iValue, iValueFlag)
                End Select
            Case Else
                Trace.Fail(QDgGlobal.DisplayClassAndMethod & "- Unknown O1FLG", "")
        End Select

        Return lToken
    End Function

    ''' <summary>
    ''' Writes this token into one operand of a calculation row. The value and its flag, converted
    ''' with QDgEnum.ToAbap, go to OPER2 and O2FLG or to OPER1 and O1FLG. ModelObject must be an
    ''' IQDCollectionEntry, since it is cast to one. The result is True in every case.
    ''' </summary>
    Friend Function ToTable(ByVal isCalc As Communication.RZX0.RSZ_X_CALC, _
                            ByVal iToTableInfo As QDbCopyInfo, _
                            ByVal iOPER2 As Boolean) As Boolean

        ' Mark special line
        isCalc.OPERA = "T"
        If iOPER2 Then
            isCalc.OPER2 = GetValue(CType(ModelObject, IQDCollectionEntry), iToTableInfo)
            isCalc.O2FLG = QDgEnum.ToAbap(QDbFormulaLine.OperandFlag(CType(ModelObject, IQDCollectionEntry)))
        Else
            isCalc.OPER1 = GetValue(CType(ModelObject, IQDCollectionEntry), iToTableInfo)
            isCalc.O1FLG = QDgEnum.ToAbap(QDbFormulaLine.OperandFlag(CType(ModelObject, IQDCollectionEntry)))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Elements go through QDgGlobal.GetValue with the copy info. An error token writes back the
    ''' raw value FromTable read, so that value goes out unchanged. Other tokens write their Name,
    ''' e.g. "(" for an opening bracket, and everything else writes its Key. The error case must
    ''' precede the general token case because QDbFormulaTokenError derives from QDbFormulaToken.
    ''' </summary>
    Private Function GetValue(ByVal iValue As IQDCollectionEntry, ByVal iToTableInfo As QDbCopyInfo) As String
        Dim lResult As String = ""

        If TypeOf iValue Is QDbElement Then
            lResult = QDgGlobal.GetValue(CType(iValue, IQDNamedObject), iToTableInfo)
        ElseIf TypeOf iValue Is QDbFormulaTokenError Then
            lResult = CType(iValue, QDbFormulaTokenError).mValue
        ElseIf TypeOf iValue Is QDbFormulaToken Then
            lResult = CType(iValue, QDbFormulaToken).Name
        Else
            lResult = GetValue(iValue)
        End If
        Return lResult
    End Function

    Private Function GetValue(ByVal iValue As IQDCollectionEntry) As String
        Dim lResult As String = ""

        ' Nothing gives an empty string instead of an exception.
        If iValue IsNot Nothing Then
            lResult = iValue.Key
        End If
        Return lResult
    End Function
#End Region

    ''' <summary>
    ''' Two steps act on cResult in turn. First, when the token list belongs to an element, the
    ''' listed editing commands are allowed only when that element's AccessAchieved, as an integer,
    ''' is at least 8. Then the base class decides for token model objects, including the subclasses
    ''' that return themselves. For any other non-null model object, that object decides, and it may
    ''' change cResult again.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)
        If Tokens IsNot Nothing AndAlso Tokens.CollectionParent IsNot Nothing AndAlso TypeOf Tokens.CollectionParent Is QDbElement Then
            Dim lAllowed As Boolean = CInt(CType(Tokens.CollectionParent, QDbElement).AccessAchieved()) >= 8
            Select Case iCommand.Name
                Case "RemoveModelObject", "DeleteToken", "Delete", "Cut", "Copy", "Paste", "InsertToken"
                    QDgGlobal.ToCommandAllowed(lAllowed, cResult)
            End Select
        End If

        If TypeOf ModelObject Is QDbFormulaToken Then
            MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
        ElseIf ModelObject IsNot Nothing Then
            ModelObject.CommandAllowed(iCommand, iCommandContext, cResult)
        End If
    End Sub

End Class

''' <summary>
''' Placeholder for a blank position in a formula, shown as a single space. It is its own model
''' object and classifies as EMPTY, which CanBeUnary skips over.
''' </summary>
Friend Class QDbFormulaTokenEmpty
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.new(" ")

    End Sub

    Private mParentToken As QDbFormulaToken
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
            Return mName
        End Get
    End Property

    Public Overrides ReadOnly Property Text() As String
        Get
            Return mName
        End Get
    End Property

    ''' <summary>
    ''' Returns the token itself and ignores assignments. The view's model object is therefore a
    ''' QDbFormulaTokenEmpty, which Paste and the cut handling test to skip blank sources.
    ''' </summary>
    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.EMPTY
    End Function

    ''' <summary>
    ''' Adds the clipboard entries and then, depending on the formula that owns the token list,
    ''' structure-member or new-cell entries before the base menu; Tokens must be set.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard
        If TypeOf Tokens.CollectionParent Is QDbStructureMemberFormula Then
            cPopupMenu = cPopupMenu Or QDePopupMenu.StructureMember
        ElseIf TypeOf Tokens.CollectionParent Is QDbCellFormula Then
            cPopupMenu = cPopupMenu Or QDePopupMenu.CellNew
        End If
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)
        ' Paste, DeleteToken, NewSelection and NewFormula are enabled; Cut, Copy and Delete are
        ' disabled. The base call then applies the owning element's access check, which can
        ' disable Paste and DeleteToken again, and finally passes on to QDbModelBase.
        Select Case iCommand.Name
            Case "Paste"
                ToCommandAllowed(True, cResult)
            Case "DeleteToken"
                ToCommandAllowed(True, cResult)
            Case "Cut", "Copy", "Delete"
                ToCommandAllowed(False, cResult)
            Case "NewSelection", "NewFormula"
                ToCommandAllowed(True, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ' Return OnAndBelow if the source can be pasted here
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        ' Accepts elements, value types, formula tokens and operators, and only when a source is
        ' available.
        If cPasteInfo.SourceAvailable Then
            If cPasteInfo.SourceIsElement() OrElse cPasteInfo.SourceIsValueType() OrElse TypeOf cPasteInfo.Source Is QDbFormulaToken OrElse TypeOf cPasteInfo.Source Is QDbFormulaOperator Then
                Return QDeRelativePositions.OnAndBelow
            End If
        End If
    End Function

    ' Insert a token at this empty token's place and delete this token
    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, _
    ByVal iRelativePosition As QDeRelativePositions, _
    ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        ' The formula being edited is taken from the command manager's window, which must be a
        ' QDfEditElement with a QDuFormula detail editor; the InsertToken command performs each
        ' insertion.
        Dim lFormula As QDbFormula = Nothing
        Dim lInsertCommand As QDbCommandInsertToken = Nothing
        Dim lDeleteCommand As QDbCommandDeleteToken = Nothing
        Dim lCommandContext As QDbCommandContext = Nothing
        Dim lViewsToDelete As QDcView

        ' Replace empty token with pasted token
        lFormula = CType(CType(iPasteInfo.ApplicationData.CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula
        lInsertCommand = CType(iPasteInfo.ApplicationData.CurrentCommandManager.CommandGet("InsertToken"), QDbCommandInsertToken)

        Dim lSrcView As IQDView = Nothing
        Dim lSourceCounter As Integer = 0
        Dim lFirstToken As QDbFormulaToken = Nothing
        ' The first source goes right after this empty token. A source that would make the formula
        ' refer to itself is rejected with message 14 and skipped. An empty source token is
        ' skipped without a message.
        If iPasteInfo.SourceViews.Count > 0 Then ' at least 1
            lSrcView = iPasteInfo.SourceViews(lSourceCounter)
            If lInsertCommand.IsCircularReference(lFormula, lSrcView.ModelObject) Then
                QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, _
                    14, _
                    "R9E", lSrcView.ModelObject.Text, "", "", "", False)
            Else
                If Not TypeOf lSrcView.ModelObject Is QDbFormulaTokenEmpty Then
                    lFormula.CurrentToken = lInsertCommand.InsertToken(Me, _
                            QDeEditPosition.after, _
                            lSrcView.ModelObject)
                    lFirstToken = lFormula.CurrentToken

                    lFormula.EditPosition = QDeEditPosition.after
                    lFormula.ProcessEmptyTokens()
                End If
            End If

            ' Add other tokens
            If iPasteInfo.SourceViews.Count > 1 Then ' more than 1
                ' Later sources are chained so they keep their order. Each goes after the current
                ' token if that token is empty, otherwise after the current token's EmptyToken.
                ' ProcessEmptyTokens runs after every insert.
                For lSourceCounter = 1 To iPasteInfo.SourceViews.Count - 1
                    lSrcView = iPasteInfo.SourceViews(lSourceCounter)
                    If lInsertCommand.IsCircularReference(lFormula, lSrcView.ModelObject) Then
                        QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, _
                            14, _
                            "R9E", lSrcView.ModelObject.Text, "", "", "", False)
                    Else
                        If Not TypeOf lSrcView.ModelObject Is QDbFormulaTokenEmpty Then
                            If TypeOf lFormula.CurrentToken Is QDbFormulaTokenEmpty Then
                                lFormula.CurrentToken = lInsertCommand.InsertToken(lFormula.CurrentToken, _
                                        QDeEditPosition.after, _
                                        lSrcView.ModelObject)
                            Else
                                lFormula.CurrentToken = lInsertCommand.InsertToken(lFormula.CurrentToken.EmptyToken, _
                                        QDeEditPosition.after, _
                                        lSrcView.ModelObject)
                            End If
                            ' Every insert overwrites this, so after the loop it holds the last
                            ' inserted token.
                            lFirstToken = lFormula.CurrentToken

                            lFormula.EditPosition = QDeEditPosition.after
                            lFormula.ProcessEmptyTokens()
                        End If
                    End If
                Next
            End If

        End If

        ' For a cut from token views, the non-empty source tokens are removed with the DeleteToken
        ' command only after all inserts. The current token is then set to lFirstToken.
        If iPasteInfo.IsCut AndAlso TypeOf iPasteInfo.SourceView Is QDbViewToken Then
            lViewsToDelete = New QDcView(QDgGlobal.DisplayClassAndMethod & "- DeleteViews")
            For Each lSrcView In iPasteInfo.SourceViews
                If Not TypeOf CType(lSrcView, QDbViewToken).Token Is QDbFormulaTokenEmpty Then
                    lViewsToDelete.Add(lSrcView, False)
                End If
            Next

            lCommandContext = New QDbCommandContext(QDeAreaType.FormulaEdit, lViewsToDelete)
            lDeleteCommand = CType(iPasteInfo.ApplicationData.CurrentCommandManager.CommandGet("DeleteToken", lCommandContext), QDbCommandDeleteToken)
            lDeleteCommand.DeleteToken(lFormula)
            lFormula.CurrentToken = lFirstToken
        End If

        iPasteInfo.ApplicationData.CurrentCommandManager.CommandPostprocessing(lInsertCommand)
        ' Clears the clipboard after the paste and refreshes all command states. True is returned
        ' in every case, even when every source was skipped.
        iPasteInfo.ApplicationData.CurrentCommandManager.Clipboard = Nothing
        iPasteInfo.ApplicationData.CurrentCommandManager.UpdateAllCommandStates(iPasteInfo.ApplicationData.CurrentCommandManager.CurrentCommandContext)

        Return True
    End Function
End Class
