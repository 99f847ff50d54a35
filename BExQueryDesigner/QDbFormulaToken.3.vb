' Formula-editor tokens and a base class for groups that share drilldowns. A QDbFormulaToken wraps
' a displayable model object and derives from it the name, quoted display text, token type and
' character span that the formula parser reads through ITokenSource. To tell unary from binary
' plus and minus, it looks at the token before it in the shared Tokens collection. MeltTokens
' merges runs of value and decimal-separator tokens into single value tokens, and FromTable and
' ToTable move a token into and out of one operand slot of an RSZ_X_CALC row.
' QDbGroup.CreateDrilldown reuses a drilldown found in its own areas or in related groups before
' it creates a new one.
Imports dramevel.bi.et.BExCommon.FormulaParser
Imports dramevel.bi.et.Communication.RZX0

#Region "QDbMessageProperty"
'************************************************************************************

Friend Class QDbMessageProperty
    Inherits QDbMessage

    ''' <summary>
    ''' Starts with no message and an empty property name, so callers fill both after construction.
    ''' </summary>
    Public Sub New()
        Message = Nothing
        PropertyName = ""
    End Sub
End Class

'************************************************************************************
#End Region

#Region "QDbGroup"
'************************************************************************************

Friend MustInherit Class QDbGroup
    Inherits QDbElement

    Public Sub New()

    End Sub

    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
    End Sub

    ''' <summary>
    ''' Looks first in the areas this group uses and then in the own areas of each related group. It
    ''' stops at the first drilldown that matches the characteristic. A drilldown found this way
    ''' gets a selection line for iType; if none is found, a new one is built.
    ''' </summary>
    Public Overridable Function CreateDrilldown(ByVal iCharacteristic As QDbCharacteristic, ByVal iType As QDeAreaType) As QDbDrilldown
        ' Static locals in an instance method are kept per object, so this flag blocks re-entry on
        ' the same group. A nested call made while the search is still running returns Nothing.
        Static pRecursionCheck As Boolean

        Dim cDrilldown As QDbDrilldown = Nothing

        If Not pRecursionCheck Then
            pRecursionCheck = True

            'Is there already a drilldown for given InfoObject within own selection?
            Dim cArea As QDbArea
            ' Only QDbArea entries are searched; other elements in the using list are skipped.
            For Each iElement As QDbElement In [Using]
                If TypeOf iElement Is QDbArea Then
                    cArea = CType(iElement, QDbArea)
                    cDrilldown = cArea.FindDrilldown(iCharacteristic)
                    If cDrilldown IsNot Nothing Then
                        Exit For
                    End If
                End If
            Next

            ' Related groups are searched only through FindOwnDrilldown, so their own related
            ' groups are never visited and the search cannot loop between groups.
            If cDrilldown Is Nothing Then
                'Try in related groups
                For Each iGroup As QDbGroup In RelatedGroups()
                    cDrilldown = iGroup.FindOwnDrilldown(iCharacteristic)
                    If cDrilldown IsNot Nothing Then
                        Exit For
                    End If
                Next
            End If

            ' Only the new-drilldown path leaves the existing selection untouched. A reused
            ' drilldown is extended with a selection line for the requested area type instead.
            If cDrilldown Is Nothing Then
                cDrilldown = New QDbDrilldown(iCharacteristic, iType)
            Else
                'Drilldown already exists somewhere within cube selection?
                cDrilldown.CreateSelectionLine(iType, iCharacteristic)
            End If

            ' Clearing the flag here lets later, non-nested calls on this group search again.
            pRecursionCheck = False
        End If

        Return cDrilldown
    End Function

    ''' <summary>
    ''' Same area scan as the first stage of CreateDrilldown, but without the recursion guard and
    ''' without looking at related groups.
    ''' </summary>
    Private Function FindOwnDrilldown(ByVal iCharacteristic As QDbCharacteristic) As QDbDrilldown
        For Each iElement As QDbElement In [Using]
            If TypeOf iElement Is QDbArea Then
                Dim cFound As QDbDrilldown = CType(iElement, QDbArea).FindDrilldown(iCharacteristic)
                If cFound IsNot Nothing Then
                    Return cFound
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The base group has no related groups; derived groups override this to widen the
    ''' CreateDrilldown search.
    ''' </summary>
    Public Overridable Function RelatedGroups() As QDcElement
        Return QDcElement.Empty
    End Function
End Class

'************************************************************************************
#End Region

Friend Class QDbFormulaToken
    Inherits QDbModelBase
    Implements BExCommon.FormulaParser.ITokenSource

#Region "Construction / Destruction"
    ''' <summary>
    ''' Name, Text and TokenType are all worked out from this object when they are read, not stored.
    ''' </summary>
    Public Sub New(ByVal iModelObject As IQDDisplayable)
        ModelObject = iModelObject
    End Sub

    ''' <summary>
    ''' For tokens that stand for themselves, the fixed text lives in mName; Name and Text return it
    ''' when ModelObject is Nothing or is a token.
    ''' </summary>
    Protected Sub New(ByVal iName As String)
        mName = iName
    End Sub

#End Region

#Region "Properties"

    Protected mTechnicalNamePresentation As QDeTechnicalNamePresentation = QDeTechnicalNamePresentation.Text
    Public Overridable Property TechnicalNamePresentation() As QDeTechnicalNamePresentation
        Get
            Return mTechnicalNamePresentation
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
            ' The value is only stored; nothing is notified. Text reads it again on every access,
            ' so the next read reflects the change.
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
    Private mEmptyToken As QDbFormulaTokenEmpty

    Protected mDeletable As Boolean = True
    Public Property Deletable() As Boolean
        Get
            Return mDeletable
        End Get
        Set(ByVal iDeletable As Boolean)
            mDeletable = iDeletable
        End Set
    End Property

    Public Overridable ReadOnly Property Name() As String
        Get
            Dim cModelObject As IQDDisplayable = ModelObject
            ' A token's mName is only reached when the model object is missing or is a token.
            ' Operators and named objects give their own names, and anything else falls back to
            ' its Key.
            If cModelObject Is Nothing OrElse TypeOf cModelObject Is QDbFormulaToken Then
                Return mName
            End If
            If TypeOf cModelObject Is QDbVariable Then
                ' Variables are wrapped in ampersands, so a variable named V yields &V&.
                Return String.Concat("&", CType(cModelObject, QDbVariable).Name.Value, "&")
            End If
            If TypeOf cModelObject Is IQDNamedObject Then
                Return CType(cModelObject, IQDNamedObject).Name
            End If
            If TypeOf cModelObject Is QDbFormulaOperator Then
                Return CType(cModelObject, QDbFormulaOperator).Name
            End If
            Return cModelObject.Key
        End Get
    End Property

    ''' <summary>
    ''' The parser text for the token. Elements and key figures are wrapped in single quotes around
    ''' the display text picked by TechnicalNamePresentation. Operators give their name, and other
    ''' objects give their Key. EndPos depends on the length of this text.
    ''' </summary>
    Public Overridable ReadOnly Property Text() As String Implements ITokenSource.Text
        Get
            Dim iCalculatedKeyfigure As QDbCalculatedKeyfigure
            Dim iToken As QDbFormulaToken = Nothing
            Dim iElement As QDbElement = Nothing
            Dim iOp As QDbFormulaOperator
            Dim iKeyfigure As QDbKeyFigure = Nothing
            Dim iRestrictedKeyFigure As QDbRestrictedKeyfigure = Nothing
            Dim iStructureMemberSelection As QDbStructureMemberSelection = Nothing
            Dim iDisplayObject As IQDDisplayable = ModelObject

            Dim cName As String = ""
            iCalculatedKeyfigure = Nothing
            iOp = Nothing

            ' A self-contained token, or one wrapping another token, shows the stored mName
            ' unquoted.
            If iDisplayObject Is Nothing Then
                cName = mName
            ElseIf TypeOf iDisplayObject Is QDbFormulaToken Then
                iToken = CType(iDisplayObject, QDbFormulaToken)
                cName = iToken.mName
            ElseIf TypeOf iDisplayObject Is QDbStructureMemberSelection Then
                iStructureMemberSelection = CType(iDisplayObject, QDbStructureMemberSelection)
                ' Structure members that are key figures use the key figure's technical name
                ' together with the member's own selection text. Members that are not key figures
                ' are treated as plain elements.
                If iStructureMemberSelection.IsKeyfigure Then
                    If TypeOf iStructureMemberSelection.Keyfigure Is QDbKeyFigure Then
                        iKeyfigure = CType(iStructureMemberSelection.Keyfigure, QDbKeyFigure)
                        cName = "'"c + QDgGlobal.GetDisplayText(iKeyfigure.Name.Value, CType(iStructureMemberSelection, QDbSelection).Text.ValueResolvedPlain(), mTechnicalNamePresentation) + "'"c
                    ElseIf TypeOf iStructureMemberSelection.Keyfigure Is QDbRestrictedKeyfigure Then
                        iRestrictedKeyFigure = CType(iStructureMemberSelection.Keyfigure, QDbRestrictedKeyfigure)
                        cName = "'"c + QDgGlobal.GetDisplayText(iRestrictedKeyFigure.Name.Value, CType(iStructureMemberSelection, QDbSelection).Text.ValueResolvedPlain(), mTechnicalNamePresentation) + "'"c
                    ElseIf TypeOf iStructureMemberSelection.Keyfigure Is QDbCalculatedKeyfigure Then
                        iCalculatedKeyfigure = CType(iStructureMemberSelection.Keyfigure, QDbCalculatedKeyfigure)
                        cName = "'"c + QDgGlobal.GetDisplayText(iCalculatedKeyfigure.Name.Value, CType(iStructureMemberSelection, QDbSelection).Text.ValueResolvedPlain(), mTechnicalNamePresentation) + "'"c
                    End If
                Else
                    ' If the chosen presentation produces only a bracket pair, the text is built
                    ' again with the Text presentation, so the operand never shows as bare '[]'.
                    iElement = CType(iDisplayObject, QDbElement)
                    cName = "'"c + QDgGlobal.GetDisplayText(iElement.Name.Value, iElement.Text.ValueResolvedPlain(), mTechnicalNamePresentation) + "'"c
                    If cName = "'[]'" Then
                        cName = "'"c + QDgGlobal.GetDisplayText(iElement.Name.Value, iElement.Text.ValueResolvedPlain(), QDeTechnicalNamePresentation.Text) + "'"c
                    End If

                End If
            ElseIf TypeOf iDisplayObject Is QDbElement Then
                iElement = CType(iDisplayObject, QDbElement)
                cName = "'"c + QDgGlobal.GetDisplayText(iElement.Name.Value, iElement.Text.ValueResolvedPlain(), mTechnicalNamePresentation) + "'"c
                If cName = "'[]'" Then
                    cName = "'"c + QDgGlobal.GetDisplayText(iElement.Name.Value, iElement.Text.ValueResolvedPlain(), QDeTechnicalNamePresentation.Text) + "'"c
                End If

            ElseIf TypeOf iDisplayObject Is QDbFormulaOperator Then
                iOp = CType(iDisplayObject, QDbFormulaOperator)
                cName = iOp.Name
            ElseIf TypeOf iDisplayObject Is QDbKeyFigure Then
                'Could be keyfigures like "LAGGING_VALUE"
                iKeyfigure = CType(iDisplayObject, QDbKeyFigure)
                ' Plain key figures are not quoted, unlike elements.
                cName = QDgGlobal.GetDisplayText(iKeyfigure.Name.Value, iKeyfigure.Text.ValueResolvedPlain(), mTechnicalNamePresentation)
            Else
                cName = iDisplayObject.Key
            End If

            ' Removes an empty bracket pair at either edge inside the quotes. For example, '[]
            ' Sales' becomes 'Sales' and 'Sales []' also becomes 'Sales'.
            cName = cName.Replace("'[] ", "'")
            cName = cName.Replace(" []'", "'")

            Return cName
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
    Private mStartPos As Integer

    Public ReadOnly Property EndPos() As Integer Implements ITokenSource.EndPos
        Get
            ' Inclusive end index. With StartPos 5 and Text 'Sales' of length 7, EndPos is 5 + 7 -
            ' 1 = 11.
            Return mStartPos + Text.Length - 1
        End Get
    End Property

    Public Overridable Property ModelObject() As IQDDisplayable
        Get
            Return mModelObject
        End Get
        Set(ByVal Value As IQDDisplayable)
            If mModelObject IsNot Value Then
                mModelObject = Value
            End If
        End Set
    End Property
    Private mModelObject As IQDDisplayable

    ''' <summary>
    ''' Formula tokens report no dependencies.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The collection this token belongs to. CanBeUnary finds the previous token through it, so it
    ''' must be set before TokenType is read for non-operator tokens or for plus and minus.
    ''' </summary>
    Public Property Tokens() As QDcFormulaToken
        Get
            Return mTokens
        End Get
        Set(ByVal Value As QDcFormulaToken)
            mTokens = Value
        End Set
    End Property
    Private mTokens As QDcFormulaToken

    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iChangeDetails As QDaChangeDetailEventArgs)
        OnRedisplayNecessary(iChangeDetails)
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Classifies the token for the parser. A function gives FUNCTION. A one-parameter operator is
    ''' unary. Plus or minus in a unary position is unary. Other operators map from priority 1 to 4.
    ''' Named objects and tokens whose name starts with a digit are operands.
    ''' </summary>
    Public Overridable Function TokenType() As QDeTokenType Implements ITokenSource.TokenType
        If TypeOf ModelObject Is QDbFormulaOperator Then
            'function -> PRIO0 else unary
            With CType(ModelObject, QDbFormulaOperator)
                If .IsFunction Then
                    Return QDeTokenType.FUNCTION
                ElseIf (Not .IsFunction) AndAlso .ParamCount = 1 Then
                    Return QDeTokenType.OPERATOR_UNARY
                Else
                    If CanBeUnary() Then
                        ' Only plus and minus switch to unary here, and only when the previous
                        ' token leaves room for an operand, as in "(-3" or "2*-3".
                        If (.ParamCount = 1 AndAlso Not .IsFunction) OrElse (.Name = "+" OrElse .Name = "-") Then
                            Return QDeTokenType.OPERATOR_UNARY
                        End If
                    End If

                    ' An operator with a priority outside 1 to 4 leaves the Select without a
                    ' Return and reaches Exit Function, which yields the enumeration's default
                    ' value.
                    Select Case .Priority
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
            End With
            Exit Function

        ElseIf TypeOf ModelObject Is IQDNamedObject Then
            ' Any named model object, such as an element or a value, is an operand no matter where
            ' it stands.
            Return QDeTokenType.OPERAND

            'Unary plus/minus
        ElseIf CanBeUnary() Then
            If TypeOf ModelObject Is QDbFormulaOperator Then
                Return QDeTokenType.OPERATOR_UNARY
            ElseIf InStr(1, "0123456789", Name.Substring(0, 1)) <> 0 Then
                Return QDeTokenType.OPERAND
            End If
        ElseIf InStr(1, "0123456789", Name.Substring(0, 1)) <> 0 Then
            Return QDeTokenType.OPERAND
        End If
    End Function

    ''' <summary>
    ''' True when the token is first in its collection or is not found in it (IndexOf gives -1).
    ''' Also true when the nearest non-empty token before it is an operator, a comma or an opening
    ''' bracket. Empty tokens are skipped by recursing into the earlier token. For "a - b" the minus
    ''' sees the operand a and returns False.
    ''' </summary>
    Private Function CanBeUnary() As Boolean
        Dim iIndex As Integer = mTokens.IndexOf(Me)
        If iIndex > 0 Then
            Dim iToken As QDbFormulaToken = CType(mTokens(iIndex - 1), QDbFormulaToken)
            If iToken.TokenType <> QDeTokenType.EMPTY Then
                Select Case iToken.TokenType
                    Case QDeTokenType.OPERATOR_UNARY, QDeTokenType.OPERATOR_PRIO_1, QDeTokenType.OPERATOR_PRIO_2, QDeTokenType.OPERATOR_PRIO_3, QDeTokenType.OPERATOR_PRIO_4, QDeTokenType.COMMA, QDeTokenType.OPENING_BRACKET
                        Return True
                    Case Else
                        Return False
                End Select
            Else
                Return iToken.CanBeUnary()
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The view must be a QDbViewToken, because it receives this token through the cast. Name and
    ''' Text are copied after the base header has been built.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim cResult As QDeToDisplayResult
        cResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

        cView.ModelObject = ModelObject
        CType(cView, QDbViewToken).Token = Me
        cView.Name = Name
        cView.Text = Text

        Return cResult
    End Function
#End Region

#Region "Methods for formula editor"
    ''' <summary>
    ''' Walks the tokens in order and gathers consecutive value and decimal-separator tokens. Each
    ''' run is merged into one value token; every other token is added unchanged. For example, 1 . 5
    ''' + 2 becomes one value token built from the texts of 1, . and 5, then +, then a value token
    ''' for 2. A Nothing input returns an empty collection.
    ''' </summary>
    Friend Shared Function MeltTokens(ByVal iTokens As QDcFormulaToken) As QDcFormulaToken
        Dim cTokens As QDcFormulaToken
        Dim cContinue As Boolean

        cContinue = True
        cTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        Dim cNewToken As QDbFormulaToken
        Dim cTokensResult As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        Dim cModelObject As IQDDisplayable
        Dim cToken As QDbFormulaToken
        If iTokens IsNot Nothing Then
            For Each cToken In iTokens
                cModelObject = cToken.ModelObject
                ' Decimal separators count as part of a number, so a run like 12.5 is collected
                ' together with its digits.
                If TypeOf cModelObject Is QDbValue OrElse TypeOf cModelObject Is QDbFormulaTokenDecimalSeparator Then
                    'Value token -> add to collection
                    cTokens.Add(cToken)
                Else
                    'Other tokens or empty tokens
                    If cTokens.Count > 0 Then
                        'Treat values found so far
                        cNewToken = MeltTokens(cTokens, True)
                        ' The run is closed as soon as a non-value token appears, so the merged
                        ' value keeps its place before that token.
                        cTokensResult.Add(cNewToken)
                        cTokens = New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
                    End If
                    cNewToken = New QDbFormulaToken(cToken.ModelObject)
                    cNewToken.Tokens = cTokensResult
                    cNewToken.StartPos = cToken.StartPos
                    cTokensResult.Add(cToken)
                End If
            Next
            ' Flushes a run of values that ends the formula, since no further token would trigger
            ' the flush.
            If cTokens.Count > 0 Then
                'Treat values found so far
                cNewToken = MeltTokens(cTokens, True)
                cTokensResult.Add(cNewToken)
            End If
        End If
        Return cTokensResult
    End Function

    ''' <summary>
    ''' The Boolean only tells this overload apart from the public one. The input must have at least
    ''' one token, because StartPos is taken from the first. The joined texts become a constant
    ''' value of the formula characteristic, and the originals are kept in Tokens.
    ''' </summary>
    Private Shared Function MeltTokens(ByVal iTokens As QDcFormulaToken, ByVal iDummy As Boolean) As QDbFormulaToken
        'Group tokens and create token value
        Dim iText As String = ""
        Dim iToken As QDbFormulaToken
        For Each iToken In iTokens
            iText &= iToken.Text
        Next
        Dim iValue As IQDNamedObject = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, iText, CType(QDmMetaBase.MetaFormula, QDbCharacteristic))
        iToken = New QDbFormulaToken(CType(iValue, IQDDisplayable))
        iToken.StartPos = iTokens(0).StartPos
        iToken.Tokens = iTokens
        Return iToken
    End Function

    ''' <summary>
    ''' Inclusive on both ends: with StartPos 5 and EndPos 11, cursor positions 5 through 11 hit the
    ''' token.
    ''' </summary>
    Public Function HitTest(ByVal iCursorPosition As Long) As Boolean
        If iCursorPosition < StartPos OrElse iCursorPosition > EndPos Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Overrides ReadOnly Property _Debug() As String
        Get
            Dim cName As String
            ' Uses the model object's own debug text only when it supports it and is not this
            ' token, which prevents self-reference.
            If Me Is ModelObject OrElse Not (TypeOf ModelObject Is IQDDebugSupport) Then
                cName = Name
            Else
                cName = CType(ModelObject, IQDDebugSupport)._Debug
            End If
            Return String.Format("{0:10}: [{1}]", QDgDebug.DebugClassName(Me.GetType), cName)
        End Get
    End Property
#End Region

#Region "Methods for tables"
    ''' <summary>
    ''' iOPER2 selects the second operand slot (OPER2 with O2FLG) instead of the first (OPER1 with
    ''' O1FLG).
    ''' </summary>
    Public Shared Function FromTable(ByVal isCalc As RSZ_X_CALC, ByVal iElements As QDcElement, ByVal iOPER2 As Boolean) As QDbFormulaToken
        If iOPER2 Then
            Return CreateValue(QDgEnum.ToOperandFlag(isCalc.O2FLG), isCalc.OPER2, iElements)
        Else
            Return CreateValue(QDgEnum.ToOperandFlag(isCalc.O1FLG), isCalc.OPER1, iElements)
        End If
    End Function

    ''' <summary>
    ''' The operand flag decides where the value string is looked up: a new constant, the global
    ''' InfoObjects, the given elements, or the formula operators. Token flags build bracket, comma
    ''' or separator tokens. A Nil flag, an unlisted token character or an unknown flag returns
    ''' Nothing.
    ''' </summary>
    Private Shared Function CreateValue(ByVal iValueFlag As QDeOperandFlag, _
                                        ByVal iValue As String, _
                                        ByVal iElements As QDcElement) _
                                        As QDbFormulaToken
        Dim cToken As QDbFormulaToken = Nothing
        Dim iValueObject As IQDDisplayable = Nothing

        Select Case iValueFlag
            Case QDeOperandFlag.Nil

            Case QDeOperandFlag.Constant
                iValueObject = New QDbValue(iValue)
                cToken = New QDbFormulaToken(iValueObject)
            Case QDeOperandFlag.InfoObject
                iValueObject = QDgGlobal.InfoObjects(iValue)
                cToken = New QDbFormulaToken(iValueObject)
            Case QDeOperandFlag.BaseKeyfigure, QDeOperandFlag.Formula, QDeOperandFlag.Variable
                iValueObject = iElements(iValue)
                cToken = New QDbFormulaToken(iValueObject)
            Case QDeOperandFlag.Operator
                iValueObject = QDbFormula.Operators(iValue)
                cToken = New QDbFormulaToken(iValueObject)
            Case QDeOperandFlag.Token
                Select Case iValue
                    Case "("
                        cToken = New QDbFormulaTokenBracketOpen
                    Case ")"
                        cToken = New QDbFormulaTokenBracketClose
                    Case ","
                        cToken = New QDbFormulaTokenComma
                    Case "."
                        cToken = New QDbFormulaTokenDecimalSeparator
                End Select
            Case Else
                ' Reached only for flag values not listed above; the assertion reports it and the
                ' result stays Nothing.
                Trace.Assert(False, QDgGlobal.DisplayClassAndMethod & "- Unknown O1FLG")
        End Select

        Return cToken
    End Function

    ''' <summary>
    ''' Writes this token as a token-type row ("T"). The value and its operand flag go into the slot
    ''' chosen by iOPER2. The result is always True.
    ''' </summary>
    Friend Function ToTable(ByVal isCalc As RSZ_X_CALC, _
                            ByVal iToTableInfo As QDbToTableInfo, _
                            ByVal iOPER2 As Boolean) As Boolean

        ' OPERA is set even when only the first operand is written, so both calls for one row
        ' leave it as "T".
        isCalc.OPERA = "T"
        If iOPER2 = True Then
            isCalc.OPER2 = GetValue(CType(ModelObject, IQDCollectionEntry), iToTableInfo)
            isCalc.O2FLG = QDgEnum.ToAbap(QDbFormulaLine.OperandFlag(CType(ModelObject, IQDCollectionEntry)))
        Else
            isCalc.OPER1 = GetValue(CType(ModelObject, IQDCollectionEntry), iToTableInfo)
            isCalc.O1FLG = QDgEnum.ToAbap(QDbFormulaLine.OperandFlag(CType(ModelObject, IQDCollectionEntry)))
        End If

        Return True
    End Function

    ''' <summary>
    ''' Elements are converted through the global value lookup with the table info, and tokens give
    ''' their Name. Any other entry gives its Key, or an empty string for Nothing.
    ''' </summary>
    Private Function GetValue(ByVal iValue As IQDCollectionEntry, _
                              ByVal iToTableInfo As QDbToTableInfo) _
                              As String

        Dim cValue As String = ""
        If TypeOf iValue Is QDbElement Then
            cValue = QDgGlobal.GetValue(CType(CType(iValue, QDbElement), IQDNamedObject), iToTableInfo)
        ElseIf TypeOf iValue Is QDbFormulaToken Then
            cValue = CType(iValue, QDbFormulaToken).Name
        Else
            cValue = GetValue(iValue)
        End If
        Return cValue
    End Function

    Private Function GetValue(ByVal iValue As IQDCollectionEntry) As String
        Dim cValue As String = ""
        If iValue IsNot Nothing Then
            cValue = iValue.Key
        End If
        Return cValue
    End Function
#End Region
End Class
