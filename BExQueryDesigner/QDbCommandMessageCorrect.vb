''' <summary>
''' Adds a list of correction command keys to the message-command visibility rule; the list is read
''' from the message that the base update stores in pMessage. When the base rule leaves the command
''' visible, it is enabled only if that list is not empty. If the message also has a view in the
''' main window, a fresh command context is built from that view and its area type. Each listed
''' command is then looked up by key and updates its own visibility against that context rather than
''' against the current selection. Finally OnAddBar is called, and CorrectionCommands exposes the
''' list from the last update.
''' </summary>
Friend Class QDbCommandMessageCorrect
    Inherits QDbCommandMessageBase

    Protected pCorrectionCommands As ArrayList

    Protected Overrides Sub Init()
        Init("MessageCorrect", QDgConstants.IconId.Nil, "097", "Correct this error")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Public ReadOnly Property CorrectionCommands() As ArrayList
        Get
            Return pCorrectionCommands
        End Get
    End Property

    ''' <summary>
    ''' Updates the visibility state for the MessageCorrect command.<br/>
    ''' Visibility state is dependent on the current context.
    ''' </summary>
    ''' <param name="iCommandContext"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        MyBase.UpdateVisibleState(iCommandContext)

        If Not Me.Visible Then Exit Sub

        pCorrectionCommands = pMessage.CorrectionCommands

        Me.Enabled = pCorrectionCommands.Count > 0
        If Me.Enabled Then
            Dim lView As IQDView = pMessage.View(mApplicationData.MainWindow)

            If lView IsNot Nothing Then
                Dim lCommandContext As New QDbCommandContext
                lCommandContext.AreaType = lView.DisplayContext.AreaType
                lCommandContext.View = lView

                Dim lCommandKey As String
                Dim lCommand As QDbCommandBase
                For Each lCommandKey In pCorrectionCommands
                    lCommand = QDbApplicationData.Commands(lCommandKey)
                    lCommand.UpdateVisibleState(lCommandContext)
                Next lCommandKey
            End If

            MyBase.OnAddBar(Nothing)
        End If
    End Sub

End Class
