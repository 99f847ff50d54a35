Friend Class QDbCommandMessageExplain
    Inherits QDbCommandMessageBase

    Protected Overrides Sub Init()
        Init("MessageExplain", QDgConstants.IconId.ErrorHelp, "098", "Explain this error")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' This command is flagged as not threaded.
        pIsThreaded = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Execute MessageExplain
    ''' </summary>
    ''' <returns>true if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        ' Shows the message details as HTML in the documentation view. Without a message or
        ' documentation, the function ends without Return and yields False.
        If pMessage IsNot Nothing AndAlso pMessage.DocuExistis Then
            MainWindow.DocumentHTML = pMessage.Details
            CurrentCommandManager.DoViewCommand("ViewDocumentation", QDeViewOpenMode.Open)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Updates the visibility state for the MessageExplain command.<br/>
    ''' Visibility state is dependent on the current context.
    ''' </summary>
    ''' <param name="iCommandContext"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        MyBase.UpdateVisibleState(iCommandContext)

        If Not Me.Visible Then Exit Sub

        ' pMessage is set here because the base made the command visible only for a message.
        ' Enabled only when documentation exists.
        Me.Enabled = pMessage.DocuExistis
    End Sub
End Class
