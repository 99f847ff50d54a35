''' <summary>
''' Opens the documentation URL returned by the URL service, either in the external browser through
''' QDbLateBinding when LaunchHelp is 1, or in the internal documentation view via the main window
''' and the ViewDocumentation command. An exception or an empty URL shows error message 999 instead,
''' and the command still returns True. The command is neither undoable nor changing, and its
''' visibility update passes True for both visibility arguments.
''' </summary>
Class QDbCommandHelp
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("Help", QDgConstants.IconId.Help, "019", "Help...")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

        pIsUndoable = False
        pIsChanging = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lUrl As String
        Try
            lUrl = dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(0, "", Nothing)
        Catch ex As Exception
            lUrl = ""
        End Try
        If lUrl = "" Then
            QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 999, "R9E")
            Return True
        End If

        If QDgUserSettings.LaunchHelp = 1 Then
            'external browser
            QDbLateBinding.CallUrl(lUrl)
        Else
            'internal browser
            MainWindow.DocumentUrl = lUrl
            CurrentCommandManager.DoViewCommand("ViewDocumentation", QDeViewOpenMode.Open)
        End If

        Return True

    End Function

    ' enable only if open -> for message box etc.
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub
End Class
