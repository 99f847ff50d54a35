''' <summary>Deletes a <see cref="QDbFormulaToken"/> from the edited 
''' <see cref="QDbFormula"/>.</summary>
Friend Class QDbCommandDeleteToken
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("DeleteToken", QDgConstants.IconId.Delete, "182", "Remove")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsContextDependent = True
    End Sub

    ''' <summary>Constructor based on application data object.</summary>
    ''' <param name="iApplicationData">application data</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>Cloning constructor.</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>Execution method.</summary>
    ''' <returns>True, if executed successfully.</returns>
    ''' <remarks>
    ''' Tests if token deletion is allowed. If so, the model-object of the given
    ''' command context will be deleted and will be erased from the edited formula's
    ''' using.
    ''' </remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim formula As QDbFormula
        Dim success As Boolean = False

        ' Requires the command window to be a QDfEditElement whose detail editor is a
        ' QDuFormula; any other window makes the cast fail.
        formula = DirectCast( _
            DirectCast(CurrentCommandManager.Window, QDfEditElement).DetailEditor, _
                QDuFormula _
            ).Formula
        ' Tokens are deleted only if at least read access to the formula was achieved.
        If Not formula Is Nothing AndAlso formula.AccessAchieved >= QDeAccess.Read Then
            success = DeleteToken(formula)
        End If
        Return success
    End Function
    'Entirely done in this command and not in QDbCommandManager.DeleteToken since it is used
    'for selections as well and thus indepent from edited formula
    Public Function DeleteToken(ByVal iFormula As QDbFormula) As Boolean
        Dim deleteConfirmed As Boolean = True
        Dim currentToken As QDbFormulaToken
        Dim formula As QDbFormula
        Dim currentTokenIndex As Integer
        Dim emptyToken As QDbFormulaTokenEmpty
        Dim tokenView As QDbViewToken

        formula = iFormula
        currentToken = Nothing
        currentTokenIndex = 0
        emptyToken = Nothing

        tokenView = Nothing
        ' Every view in the context must be a QDbViewToken. Only the index from the last view
        ' decides the new current token.
        For Each tokenView In CurrentCommandContext.Views
            currentToken = tokenView.Token

            ' The index is read before removal. Each removal then decrements it, so it points
            ' at the token just before the removed one.
            currentTokenIndex = formula.Tokens.IndexOf(currentToken)

            If currentToken.Deletable Then
                If TypeOf currentToken Is QDbFormulaTokenEmpty Then
                    'while deleting an empty token -- even if seems to be behave so but its not 
                    'really deleted because::: its auto generated empty token - like the last empty token at the end of
                    ' formula display
                    emptyToken = DirectCast(currentToken, QDbFormulaTokenEmpty)
                    If formula.Tokens.Contains(emptyToken) Then
                        formula.Tokens.Remove(emptyToken)
                        currentTokenIndex -= 1
                    End If
                    If Not emptyToken.ParentToken Is Nothing Then
                        If formula.Tokens.Contains(emptyToken.ParentToken) Then
                            currentTokenIndex = formula.Tokens.IndexOf( _
                                emptyToken.ParentToken)
                            formula.Tokens.Remove(emptyToken.ParentToken)
                            currentTokenIndex -= 1
                        End If
                    End If
                Else
                    If formula.Tokens.Contains(currentToken) Then
                        formula.Tokens.Remove(currentToken)
                        DeleteReference(currentToken, formula)
                        currentTokenIndex -= 1
                    End If
                    ' A regular token takes its attached empty token with it; the index then
                    ' follows that empty token.
                    If Not currentToken.EmptyToken Is Nothing AndAlso _
                       formula.Tokens.Contains(currentToken.EmptyToken) Then
                        currentTokenIndex = formula.Tokens.IndexOf( _
                            currentToken.EmptyToken)
                        formula.Tokens.Remove(currentToken.EmptyToken)
                        currentTokenIndex -= 1
                    End If
                End If
                ' Flags the formula as changed only when a deletable token was handled.
                formula.Changed(False) = True
            End If
        Next tokenView

        ' Empty tokens are rebuilt before the current token is chosen, and the index is
        ' applied to the rebuilt list. Example: deleting token 3 of 5 leaves index 2, the
        ' token before it. An index of -1 selects the first token and one past the end selects
        ' the last. The list must not be empty at this point.
        formula.ProcessEmptyTokens()
        If currentTokenIndex < 0 Then
            formula.CurrentToken = formula.Tokens(0)
        ElseIf currentTokenIndex >= 0 AndAlso currentTokenIndex < formula.Tokens.Count Then
            formula.CurrentToken = formula.Tokens(currentTokenIndex)
        Else
            formula.CurrentToken = formula.Tokens(formula.Tokens.Count - 1)
        End If
        formula.EditPosition = QDeEditPosition.after

        ' The result is True for every call; tokens that are not deletable are skipped without
        ' notice.
        Return deleteConfirmed
    End Function

    ''' <summary>
    ''' Removes the element from the formula's Using only if no other token refers to it.
    ''' Example: if the element appears in two tokens, deleting one keeps it in Using.
    ''' </summary>
    Private Sub DeleteReference(ByVal iToken As QDbFormulaToken, ByVal iFormula As QDbFormula)
        Dim elem As QDbElement = Nothing
        Dim dependant As Boolean = True
        Dim token As QDbFormulaToken = Nothing

        If TypeOf iToken.ModelObject Is QDbElement Then
            elem = DirectCast(iToken.ModelObject, QDbElement)
            For Each token In iFormula.Tokens
                If token IsNot iToken AndAlso token.ModelObject Is elem Then dependant = False
            Next
            If iFormula.Using().Contains(elem) Then
                If dependant Then
                    iFormula.UsingRemove(elem)
                End If
            End If
        End If
    End Sub

End Class
