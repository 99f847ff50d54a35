Friend Class QDbCommandMessageBase
    Inherits QDbCommandBase
    Protected pMessage As QDbMessage

    ''' <summary>
    ''' Shared base of the message commands. The message found in UpdateVisibleState is kept in
    ''' pMessage, which the derived commands read later.
    ''' </summary>
    Protected Overrides Sub Init()
        Init("MessageBase", QDgConstants.IconId.Nil, "", "MessageBase")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Message commands are flagged neither undoable nor changing.
        pIsUndoable = False
        pIsChanging = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Updates the visible state for the MessageBase command.<br/>
    ''' Visibility and enabled state are dependent on the current context or selection.
    ''' </summary>
    ''' <param name="iForce"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal Optional iForce As Boolean = False)
        ' Without a context, message commands are hidden and disabled.
        MyBase.SetVisibility(False, False, iForce)
    End Sub

    ''' <summary>
    ''' Updates the visibility state for the MessageBase command.<br/>
    ''' Visibility state is dependent on the current context.
    ''' </summary>
    ''' <param name="iCommandContext"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim lVisible As Boolean = False
        ' Only a single selected view is checked for a message. With any other count the
        ' commands stay hidden.
        If iCommandContext.ViewsCount = 1 Then
            ' A message node is used directly. Any other view is asked for its attached
            ' message, which may be Nothing.
            If TypeOf (iCommandContext.FirstView.ModelObject) Is QDbMessage Then
                pMessage = CType(iCommandContext.FirstView.ModelObject, QDbMessage)
            Else
                pMessage = iCommandContext.FirstView.Message
            End If
            If pMessage IsNot Nothing Then
                ' A MessageType of 0 or below hides the commands.
                lVisible = pMessage.MessageType > QDeMessageType.Success
            End If
            ' Bug 218527 item 2
            ' Hide the messagebase-commands (e.g. 'correct') for messages in selection-area
            If iCommandContext.AreaType = QDeAreaType.SelectionDetail Then
                ' Messages on member selections in the selection detail area hide these
                ' commands.
                If TypeOf (iCommandContext.FirstView.ModelObject) Is QDbStructureMemberSelection Then
                    lVisible = False
                End If
            End If

        End If
        ' Enabled is set to True here; derived commands narrow it after this call.
        MyBase.SetVisibility(lVisible, True, False)
    End Sub

End Class
