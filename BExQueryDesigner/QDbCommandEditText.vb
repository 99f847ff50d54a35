''' <summary>
''' Records an in-place text edit in a view as an undoable change. Execution ends the view's text
''' editing and compares the new text with the element's stored text. When they differ, it keeps the
''' old and new strings in two buffers. Undo and Redo each write one buffer back into the element
''' and ask the command manager to refresh the context.
''' </summary>
Friend Class QDbCommandEditText
    Inherits QDbCommandBase

#Region "Members"

    Protected pUndoBuffer As String
    Protected pRedoBuffer As String

#End Region

#Region "New style initialization"

    Protected Overrides Sub Init()
        Init("EditText", QDgConstants.IconId.Nil, "096", "Edit text")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsChanging = False
        pIsContextDependent = True
        MyBase.UpdateVisibleState(False)
    End Sub

#End Region

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lEdit As Boolean
        Dim lResult As Boolean
        Dim lView As IQDView

        lView = CurrentCommandContext.FirstView
        lView.TextEditEnd()
        If _
            TypeOf lView.ModelObject Is QDbElement _
        Then
            pElement = CType(lView.ModelObject, QDbElement)
            ' A change counts only if the view text differs from Text.Value. When the text is
            ' still the default, it must also differ from ValueDefault: view text 'Sales' with
            ' ValueDefault 'Sales' gives lEdit False, and nothing is recorded.
            lEdit = pElement.Text.Value <> lView.Text
            If _
                lEdit AndAlso pElement.Text.IsDefault Then
                lEdit = pElement.Text.ValueDefault <> lView.Text
            End If

            If _
                lEdit Then
                ' The undo buffer takes ValueResolved rather than Value, and the redo buffer takes
                ' the view text; Redo then applies the redo buffer.
                pUndoBuffer = String.Copy(pElement.Text.ValueResolved)
                pRedoBuffer = String.Copy(lView.Text)

                lResult = Redo()
                ' pIsChanging becomes True only after a real change was applied. With no change,
                ' or a model object that is not an element, the method returns False.
                pIsChanging = True
            End If
        End If
        Return lResult

    End Function

    Public Overrides Function Undo() As Boolean
        pElement.Text.Value = String.Copy(pUndoBuffer)
        CurrentCommandManager.InvokeUpdateContext(CurrentCommandContext)

        Return True
    End Function

    Public Overrides Function Redo() As Boolean
        pElement.Text.Value = String.Copy(pRedoBuffer)
        CurrentCommandManager.InvokeUpdateContext(CurrentCommandContext)

        Return True
    End Function

End Class
