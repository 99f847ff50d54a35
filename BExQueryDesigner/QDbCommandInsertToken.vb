' Inserts the objects of the current command context as tokens into the formula being edited in a
' QDuFormula detail editor. When the edit position is on, ExecuteCommand first deletes the
' selected non-empty tokens through the DeleteToken command, then finds the insertion point. For
' each object that passes IsCircularReference it calls InsertToken, which wraps the object via
' NewToken, surrounds it with empty tokens and, for a function, adds brackets and argument slots
' via InsertFunction. The last inserted token is kept in mCurrentToken, from which
' NewCommandContext builds later contexts. All list changes happen between BeginInit and EndInit
' on the formula's tokens.
Imports dramevel.bi.et.common.appl

Class QDbCommandInsertToken
    Inherits QDbCommandBase

    ' core fix -2482_ZAR: cell appears multiple times in query designer formulas
    Private mCurrentToken As IQDDisplayable = Nothing

#Region " Init "

    ' Name specified already
    Protected Overrides Sub Init()
        Init("InsertToken", QDgConstants.IconId.Nil, "ZZF", "Insert into Formula")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

        pIsContextDependent = False
        pContextChangedForce = True
    End Sub
#End Region

#Region " Constructor "
    ' Constructor for command manager
    ' works like a singleton class; there will be only one instance of the given derived class type
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
#End Region


#Region " ExecuteCommand "

    ''' <summary>
    ''' Before any insertion the base context is used. After that, a FormulaEdit context is built
    ''' from the lView passed to mCurrentToken.OnViewsGet.
    ''' </summary>
    Public Overrides ReadOnly Property NewCommandContext() As QDbCommandContext
        Get
            Dim lNewCommandContext As QDbCommandContext = Nothing
            Dim lView As QDcView = Nothing

            If mCurrentToken IsNot Nothing Then
                mCurrentToken.OnViewsGet(lView)

                lNewCommandContext = New QDbCommandContext(QDeAreaType.FormulaEdit, lView)
            Else
                lNewCommandContext = MyBase.NewCommandContext
            End If

            Return lNewCommandContext
        End Get
    End Property

    ''' <summary>
    ''' Requires the command manager's window to be a QDfEditElement whose DetailEditor is a
    ''' QDuFormula, otherwise the casts throw. Each return path ends the BeginInit started on the
    ''' token list.
    ''' </summary>
    Protected Overrides Function ExecuteCommand() As Boolean

        ' DeleteToken is used in this command too.
        ' If some text/operator is selected while pressing enter this tokens will be replaced if it is not empty
        ' (-> inserted tokens are from field view, empty tokens from formula bar)
        ' -> delete text/operators first before inserting
        Dim lFormula As QDbFormula
        Dim lNewToken As QDbFormulaToken
        Dim lCommandContext As QDbCommandContext = Nothing
        Dim lCommand As QDbCommandDeleteToken = Nothing
        Dim lViews As QDcView = Nothing
        Dim lDeleteViews As QDcView = Nothing
        Dim lViewToken As QDbViewToken = Nothing

        lDeleteViews = New QDcView(QDgGlobal.DisplayClassAndMethod() & "- DeleteViews")


        lFormula = CType(CType(Me.CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula
        lFormula.Tokens.BeginInit()

        ' if user selects more than one node in structure view a "circular reference" isn't found (-> bug #1908)
        If lFormula.EditPosition = QDeEditPosition.on Then
            lViews = CType(CType(Me.CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).EditControl.SelectedViewNodes(False)
            For Each lViewToken In lViews
                ' Empty placeholder tokens are left out, so only real text and operators are
                ' deleted before the insertion.
                If Not TypeOf lViewToken.Token Is QDbFormulaTokenEmpty Then
                    lDeleteViews.Add(lViewToken, False)
                End If
            Next

            lCommandContext = New QDbCommandContext(QDeAreaType.FormulaEdit, lDeleteViews)
            lCommand = CType(CurrentCommandManager.CommandGet("DeleteToken", lCommandContext), QDbCommandDeleteToken)
            lCommand.DeleteToken(lFormula)
        End If
        ' circular reference check end

        If lFormula.CurrentToken Is Nothing Then
            If lFormula.Tokens.Count > 0 Then
                lFormula.CurrentToken = lFormula.Tokens.Item(lFormula.Tokens.Count - 1)
                lNewToken = lFormula.CurrentToken
            Else
                Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "current token in formula is nothing")
                lFormula.Tokens.EndInit()
                Exit Function
            End If
        Else
            lNewToken = lFormula.CurrentToken
        End If

        ' empty token
        If Not TypeOf lNewToken Is QDbFormulaTokenEmpty AndAlso lNewToken.EmptyToken IsNot Nothing Then
            lNewToken = lNewToken.EmptyToken
        End If

        Dim lView As IQDView

        ' lNewToken is carried from one insertion to the next, so several selected objects are
        ' inserted one after another in context order. An object that would refer back to the
        ' formula is skipped with error message 14 naming its text, and the others are still
        ' inserted.
        For Each lView In CurrentCommandContext.Views
            If Not IsCircularReference(lFormula, lView.ModelObject) Then
                lNewToken = InsertToken(lNewToken, lFormula.EditPosition, lView.ModelObject)
            Else
                QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 14, "R9E", lView.ModelObject.Text, "", "", "", False)
            End If
        Next


        ' The cursor ends after the last inserted token, and ProcessEmptyTokens then runs over the
        ' finished list.
        lFormula.CurrentToken = lNewToken
        lFormula.EditPosition = QDeEditPosition.after
        lFormula.ProcessEmptyTokens()
        lFormula.Changed = True

        lFormula.Tokens.EndInit()
        Return True
    End Function

    ''' <summary>
    ''' An element is circular when the formula is among its UsingDeep entries; a cell reference is
    ''' circular when either coordinate is the formula itself. Any other object returns False.
    ''' </summary>
    Public Function IsCircularReference(ByVal iFormula As QDbFormula, ByVal iInsertModelObject As IQDDisplayable) As Boolean
        Dim lElement As QDbElement = Nothing
        Dim lCellReference As QDbCellReference = Nothing
        Dim lCircularReference As Boolean

        lCircularReference = False

        If TypeOf iInsertModelObject Is QDbElement Then
            lElement = CType(iInsertModelObject, QDbElement)
            lCircularReference = lElement.UsingDeep.Contains(CType(iFormula, QDbElement))
        End If

        If lCircularReference = False AndAlso TypeOf iInsertModelObject Is QDbCellReference Then
            Dim i As Integer
            lCellReference = CType(iInsertModelObject, QDbCellReference)
            i = If(lCellReference.Coordinate1 Is iFormula OrElse lCellReference.Coordinate2 Is iFormula, 1, 0)
            lCircularReference = (i <> 0)
        End If
        Return lCircularReference
    End Function

    ''' <summary>
    ''' Each of the three inserts goes to IndexOf(iCurrentToken)+1, so every later insert pushes the
    ''' earlier ones right. Tracing from [C, X]: [C, E, X], then [C, T, E, X], then [C, B, T, E, X].
    ''' Here E is lNewEmptyToken, T the new token and B lNewEmptyTokenBehind. With EditPosition on,
    ''' the result is T, otherwise E; a function instead returns the first argument slot from
    ''' InsertFunction.
    ''' </summary>
    Public Function InsertToken(ByVal iCurrentToken As QDbFormulaToken, ByVal iEditPosition As QDeEditPosition, ByVal iInsertModelObject As IQDDisplayable) As QDbFormulaToken
        Dim lNewToken As QDbFormulaToken = Nothing
        Dim lNewEmptyToken As QDbFormulaTokenEmpty = Nothing
        Dim lInsertTokenModel As QDbFormulaToken = Nothing
        Dim lNewEmptyTokenBehind As QDbFormulaTokenEmpty = Nothing
        Dim lCurrentFormula As QDbFormula
        lInsertTokenModel = NewToken(iInsertModelObject)

        ' The new tokens get the current token's collection before they are inserted into it.
        lInsertTokenModel.Tokens = iCurrentToken.Tokens
        lNewEmptyToken = New QDbFormulaTokenEmpty
        lNewEmptyToken.Tokens = iCurrentToken.Tokens

        lNewEmptyTokenBehind = New QDbFormulaTokenEmpty
        lNewEmptyTokenBehind.Tokens = iCurrentToken.Tokens

        If Not lInsertTokenModel Is Nothing AndAlso Not lInsertTokenModel.Tokens Is Nothing Then
            ' Paired with the EndInit on the current formula's token list at the end of this
            ' method.
            lInsertTokenModel.Tokens.BeginInit()
        End If

        'add empty token before if necessary (for overwriting empty token)
        iCurrentToken.Tokens.Insert(iCurrentToken.Tokens.IndexOf(iCurrentToken) + 1, lNewEmptyToken)
        iCurrentToken.Tokens.Insert(iCurrentToken.Tokens.IndexOf(iCurrentToken) + 1, lInsertTokenModel)
        iCurrentToken.Tokens.Insert(iCurrentToken.Tokens.IndexOf(iCurrentToken) + 1, lNewEmptyTokenBehind)

        If iEditPosition = QDeEditPosition.on Then
            lNewToken = lInsertTokenModel
        Else
            lNewToken = lNewEmptyToken
        End If

        If lInsertTokenModel.TokenType = QDeTokenType.FUNCTION Then
            lNewToken = InsertFunction(lInsertTokenModel)
        End If

        lCurrentFormula = CType(CType(Me.CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula
        ' Remembered so that NewCommandContext builds the next context around the token just
        ' inserted.
        mCurrentToken = lNewToken
        If Not lCurrentFormula Is Nothing AndAlso Not lCurrentFormula.Tokens Is Nothing Then
            lCurrentFormula.Tokens.EndInit()
        End If
        lCurrentFormula.Changed = True
        Return lNewToken
    End Function

    ''' <summary>
    ''' All pieces go to the same index right after the function token, so the last one inserted
    ''' ends up first, and the pieces are therefore added from the end backwards. For ParamCount 2
    ''' the result is F ( _ , _ ) _, where _ is an empty token; with ParamCount 1 or less it is F (
    ''' _ ) _. The returned token is the empty slot after the opening bracket.
    ''' </summary>
    Private Function InsertFunction(ByVal iFunctionToken As QDbFormulaToken) As QDbFormulaToken

        Dim lOperator As QDbFormulaOperator
        lOperator = CType(iFunctionToken.ModelObject, QDbFormulaOperator)

        Dim lInsertIndex As Integer
        lInsertIndex = iFunctionToken.Tokens.IndexOf(iFunctionToken) + 1

        Dim lBracketOpen As QDbFormulaTokenBracketOpen
        Dim lBracketClose As QDbFormulaTokenBracketClose
        Dim lNewComma As QDbFormulaTokenComma
        Dim lNewEmptyToken As QDbFormulaTokenEmpty
        Dim lNewEmptyToken2 As QDbFormulaTokenEmpty
        Dim lNewEmptyTokenParam As QDbFormulaTokenEmpty
        Dim lIndex As Integer = 1
        lBracketOpen = New QDbFormulaTokenBracketOpen
        lBracketClose = New QDbFormulaTokenBracketClose

        lNewEmptyToken = New QDbFormulaTokenEmpty

        lNewEmptyToken2 = New QDbFormulaTokenEmpty
        lNewComma = Nothing
        lNewEmptyTokenParam = Nothing

        'first add all tokens in a chain:
        lBracketClose.Tokens = iFunctionToken.Tokens
        lNewEmptyToken2.Tokens = iFunctionToken.Tokens
        iFunctionToken.Tokens.Insert(lInsertIndex, lNewEmptyToken2)
        iFunctionToken.Tokens.Insert(lInsertIndex, lBracketClose)

        ' Runs ParamCount-1 times, adding one comma and one empty argument for each extra
        ' parameter.
        While lIndex < lOperator.ParamCount
            lNewComma = New QDbFormulaTokenComma
            lNewEmptyTokenParam = New QDbFormulaTokenEmpty
            lNewComma.Tokens = iFunctionToken.Tokens
            lNewEmptyTokenParam.Tokens = iFunctionToken.Tokens
            iFunctionToken.Tokens.Insert(lInsertIndex, lNewEmptyTokenParam)
            iFunctionToken.Tokens.Insert(lInsertIndex, lNewComma)
            lIndex += 1
        End While

        lBracketOpen.Tokens = iFunctionToken.Tokens
        lNewEmptyToken.Tokens = iFunctionToken.Tokens
        iFunctionToken.Tokens.Insert(lInsertIndex, lNewEmptyToken)
        iFunctionToken.Tokens.Insert(lInsertIndex, lBracketOpen)


        Return lNewEmptyToken
    End Function

    ''' <summary>
    ''' Each structural token kind gets a new instance of its own type instead of the model object
    ''' itself, and an error token copies mValue and mValueFlag. Anything else is wrapped in a plain
    ''' QDbFormulaToken.
    ''' </summary>
    Private Function NewToken(ByVal iModelObject As IQDDisplayable) As QDbFormulaToken
        Dim lNewToken As QDbFormulaToken = Nothing
        If TypeOf iModelObject Is QDbFormulaTokenEmpty Then
            lNewToken = New QDbFormulaTokenEmpty
        ElseIf TypeOf iModelObject Is QDbFormulaTokenBracketOpen Then
            lNewToken = New QDbFormulaTokenBracketOpen
        ElseIf TypeOf iModelObject Is QDbFormulaTokenBracketClose Then
            lNewToken = New QDbFormulaTokenBracketClose
        ElseIf TypeOf iModelObject Is QDbFormulaTokenComma Then
            lNewToken = New QDbFormulaTokenComma
        ElseIf TypeOf iModelObject Is QDbFormulaTokenDecimalSeparator Then
            lNewToken = New QDbFormulaTokenDecimalSeparator
        ElseIf TypeOf iModelObject Is QDbFormulaTokenError Then
            Dim lError As QDbFormulaTokenError
            lError = CType(iModelObject, QDbFormulaTokenError)
            lNewToken = New QDbFormulaTokenError(lError.mValue, lError.mValueFlag)
        Else
            lNewToken = New QDbFormulaToken(iModelObject)
        End If
        Return lNewToken
    End Function

#End Region

    ' enable only if open -> for message box etc.
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lUserAccess As Integer
        Dim lForceAccess As Boolean
        Dim lFormula As QDbFormula = Nothing
        lForceAccess = False


        ' lForceAccess stays False without a command manager, a QDfEditElement window with a
        ' QDuFormula editor, or a formula.
        If CurrentCommandManager IsNot Nothing Then
            If TypeOf CurrentCommandManager.Window Is QDfEditElement AndAlso TypeOf CType(CurrentCommandManager.Window, QDfEditElement).DetailEditor Is QDuFormula Then
                lFormula = CType(CType(CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula
                If lFormula IsNot Nothing Then
                    lUserAccess = lFormula.AccessAchieved
                    ' AccessAchieved 4 gives False and 8 gives True; the result is passed as the
                    ' second SetVisibility argument.
                    lForceAccess = (lUserAccess >= 8)
                End If
            End If
        End If

        SetVisibility(True, lForceAccess, iForce)
    End Sub
End Class
