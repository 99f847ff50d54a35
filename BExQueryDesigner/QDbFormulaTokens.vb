' Special formula tokens that stand for themselves rather than for a model object. Each one
' returns itself as ModelObject, ignores assignments to it and fixes its own token type, and its
' text comes from the base constructor. The empty token is a blank placeholder that offers
' clipboard and creation commands. On paste it inserts each pasted view as a new token, the first
' after itself and each later one after the empty token of the one inserted before. When the paste
' comes from a cut, the original tokens are removed afterwards.
Imports dramevel.bi.et.BExCommon.FormulaParser

Friend Class QDbFormulaTokenEmpty
    Inherits QDbFormulaToken

    Public Sub New()
        ' A single blank is the placeholder text. It gives the token a length of one for StartPos,
        ' EndPos and HitTest.
        MyBase.New(" ")
    End Sub

    ''' <summary>
    ''' A settable link to another formula token; nothing in the shown members reads it.
    ''' </summary>
    Public Property ParentToken() As QDbFormulaToken
        Get
            Return mParentToken
        End Get
        Set(ByVal Value As QDbFormulaToken)
            mParentToken = Value
        End Set
    End Property
    Private mParentToken As QDbFormulaToken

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

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)

        End Set
    End Property

    ''' <summary>
    ''' EMPTY makes CanBeUnary look past this token to the one before it.
    ''' </summary>
    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.EMPTY
    End Function

    ''' <summary>
    ''' Clipboard entries are always offered. Structure-member or cell-creation entries are added
    ''' according to the owner of the Tokens collection, so Tokens must be set.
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

    ''' <summary>
    ''' Commands not listed keep the result they arrived with. The base implementation runs
    ''' afterwards and sees the adjusted result.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "Paste"
                'possible
                ToCommandAllowed(True, cResult)
            Case "DeleteToken"
                'only possible on select elements
                ToCommandAllowed(True, cResult)
            Case "Cut", "Copy", "Delete"
                'Not possible
                ToCommandAllowed(False, cResult)
            Case "NewSelection", "NewFormula"
                'only possible on select elements
                ToCommandAllowed(True, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim cResult As QDeRelativePositions

        ' Elements, value types, tokens and operators can be pasted on or below the placeholder.
        ' Any other source leaves the result at the enumeration's default value.
        If cPasteInfo.SourceAvailable Then
            If cPasteInfo.SourceIsElement OrElse _
                cPasteInfo.SourceIsValueType OrElse _
                TypeOf cPasteInfo.Source Is QDbFormulaToken OrElse _
                TypeOf cPasteInfo.Source Is QDbFormulaOperator Then
                cResult = QDeRelativePositions.OnAndBelow
            End If
        End If
        Return cResult
    End Function

    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, _
                                    ByVal iRelativePosition As QDeRelativePositions, _
                                    ByRef eUndoBuffer As QDbUndoRedoBuffer) _
                                    As Boolean
        Dim cInsertToken As QDbCommandInsertToken = Nothing
        Dim cDeleteToken As QDbCommandDeleteToken = Nothing
        Dim cCommandInfo As QDbCommandContext = Nothing
        Dim cFormula As QDbFormula = Nothing
        Dim cView As IQDView = Nothing
        Dim cViewToken As QDbViewToken = Nothing
        Dim cSourceViews As QDcView
        Dim iPos As Integer = 0
        Dim cCurrentCursor As QDbFormulaToken = Nothing

        ' The formula is taken from the formula detail editor of the current window, so paste only
        ' works while that editor is active.
        cFormula = CType(CType(iPasteInfo.ApplicationData.CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula
        cInsertToken = CType(iPasteInfo.ApplicationData.CurrentCommandManager.CommandGet("InsertToken"), QDbCommandInsertToken)


        'Insert first source view as token
        If iPasteInfo.SourceViews.Count > 0 Then
            ' The first view is inserted after this placeholder itself. Empty-token sources are
            ' ignored, and circular references are reported as errors and not inserted.
            cView = iPasteInfo.SourceViews(iPos)
            If Not cInsertToken.IsCircularReference(cFormula, cView.ModelObject) Then
                If Not TypeOf cView.ModelObject Is QDbFormulaTokenEmpty Then
                    cFormula.CurrentToken = cInsertToken.InsertToken(Me, QDeEditPosition.after, cView.ModelObject)
                    cCurrentCursor = cFormula.CurrentToken
                    cFormula.EditPosition = QDeEditPosition.after
                    ' Empty tokens are reprocessed after each insert so that the next view can be
                    ' placed after the new current token's empty token.
                    cFormula.ProcessEmptyTokens()
                End If
            Else
                QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 14, "R9E", cView.ModelObject.Text)
            End If
            If iPasteInfo.SourceViews.Count > 1 Then
                For iPos = 1 To iPasteInfo.SourceViews.Count - 1
                    cView = iPasteInfo.SourceViews(iPos)
                    If Not cInsertToken.IsCircularReference(cFormula, cView.ModelObject) Then
                        If Not TypeOf cView.ModelObject Is QDbFormulaTokenEmpty Then
                            ' Each later view goes after the previous insert. It is placed
                            ' directly after the current token if that token is a placeholder, or
                            ' after the current token's empty token otherwise, so the pasted order
                            ' is kept.
                            If TypeOf cFormula.CurrentToken Is QDbFormulaTokenEmpty Then
                                cFormula.CurrentToken = cInsertToken.InsertToken(cFormula.CurrentToken, QDeEditPosition.after, cView.ModelObject)
                            Else
                                cFormula.CurrentToken = cInsertToken.InsertToken(cFormula.CurrentToken.EmptyToken, QDeEditPosition.after, cView.ModelObject)
                            End If
                            cCurrentCursor = cFormula.CurrentToken
                            cFormula.EditPosition = QDeEditPosition.after
                            cFormula.ProcessEmptyTokens()
                        End If
                    Else
                        QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 14, "R9E", cView.ModelObject.Text)
                    End If
                Next
            End If
        End If

        'Delete cut element
        If iPasteInfo.IsCut AndAlso TypeOf iPasteInfo.SourceView Is QDbViewToken Then
            ' For a cut from the formula, the source tokens other than placeholders are collected
            ' and removed through the DeleteToken command once all inserts are done.
            cSourceViews = New QDcView(QDgGlobal.DisplayClassAndMethod & "- DeleteViews")
            For Each cViewToken In iPasteInfo.SourceViews
                If Not TypeOf cViewToken.Token Is QDbFormulaTokenEmpty Then
                    cSourceViews.Add(cViewToken, False) 'False = No duplicate check
                End If
            Next
            cCommandInfo = New QDbCommandContext(QDeAreaType.FormulaEdit, cSourceViews)
            cDeleteToken = CType(iPasteInfo.ApplicationData.CurrentCommandManager.CommandGet("DeleteToken", cCommandInfo), QDbCommandDeleteToken)
            cDeleteToken.DeleteToken(cFormula)
            ' Deleting can change the current token, so the cursor is put back on the last
            ' inserted token. It stays Nothing if nothing was inserted.
            cFormula.CurrentToken = cCurrentCursor
        End If

        iPasteInfo.ApplicationData.CurrentCommandManager.CommandPostprocessing(cInsertToken)

        Return True
    End Function
End Class

''' <summary>
''' An operand with fixed text ".". MeltTokens groups it with adjacent values so that a decimal
''' number becomes one value token.
''' </summary>
Friend Class QDbFormulaTokenDecimalSeparator
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New(".")
    End Sub

    Public Overrides Function TokenType() As QDeTokenType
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

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property
End Class

''' <summary>
''' Its text "(" comes from the stored name, because the base Text reads mName when ModelObject is a
''' token. OPENING_BRACKET lets a following plus or minus be unary.
''' </summary>
Friend Class QDbFormulaTokenBracketOpen
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New("(")
    End Sub

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.OPENING_BRACKET
    End Function
End Class

''' <summary>
''' Text ")" comes the same way as for the opening bracket. CLOSING_BRACKET does not make a
''' following plus or minus unary.
''' </summary>
Friend Class QDbFormulaTokenBracketClose
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New(")")
    End Sub

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.CLOSING_BRACKET
    End Function
End Class

''' <summary>
''' Text "," comes from the stored name. COMMA lets a following plus or minus be unary, as in a
''' function argument like f(a,-b).
''' </summary>
Friend Class QDbFormulaTokenComma
    Inherits QDbFormulaToken

    Public Sub New()
        MyBase.New(",")
    End Sub

    Public Overrides Property ModelObject() As IQDDisplayable
        Get
            Return Me
        End Get
        Set(ByVal Value As IQDDisplayable)
        End Set
    End Property

    Public Overrides Function TokenType() As QDeTokenType
        Return QDeTokenType.COMMA
    End Function
End Class
