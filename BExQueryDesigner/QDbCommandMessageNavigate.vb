''' <summary>
''' Navigates from a selected message to the element it refers to. The base visibility update stores
''' the message in pMessage, and this command is enabled only when that message reports an existing
''' view, so execution relies on an earlier update. On execute, the message's view in the main
''' window is put into a view collection and the message's model object becomes the new context
''' model. The main window is then asked to make that view visible, and the message's property, if
''' there is one, is made visible too. The result is the EnsureVisible outcome; without a message or
''' a view the function returns its default False.
''' </summary>
Friend Class QDbCommandMessageNavigate
    Inherits QDbCommandMessageBase

    Protected Overrides Sub Init()
        Init("MessageNavigate", QDgConstants.IconId.ErrorNavigate, "100", "Navigate to the error")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsThreaded = False
        MyBase.pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Execute MessageNavigate
    ''' </summary>
    ''' <returns>true if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        If pMessage IsNot Nothing Then
            Dim lViewNodes As New QDcView("QDbCommandMessageNavigate::ExecuteCommand-ErrorViewNodes")
            Dim lView As IQDView = pMessage.View(mApplicationData.MainWindow)
            Dim lOk As Boolean = False
            If lView IsNot Nothing Then
                lViewNodes.Add(lView)
                pNewContextModel = pMessage.ModelObject

                lOk = MainWindow.EnsureVisible(lViewNodes)

                If pMessage.Property IsNot Nothing Then
                    pMessage.Property.EnsureVisible()
                End If

                Return lOk
            End If
        End If
    End Function

    ''' <summary>
    ''' Updates the visibility state for the MessageNavigate command.<br/>
    ''' Visibility state is dependent on the current context.
    ''' </summary>
    ''' <param name="iCommandContext"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        MyBase.UpdateVisibleState(iCommandContext)

        If Not Me.Visible Then Return

        Me.Enabled = pMessage.ViewExists
    End Sub
End Class
