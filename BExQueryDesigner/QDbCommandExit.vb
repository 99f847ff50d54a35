''' <summary>
''' Command that ends the application through ApplicationData.Exit. It is not undoable, does not
''' mark anything as changed and is flagged to force execution.
''' </summary>
Friend Class QDbCommandExit
    Inherits QDbCommandBase

#Region "New style initialization"

    Protected Overrides Sub Init()
        Init("Exit", QDgConstants.IconId.Ok, "014", "Exit and use the query")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsChanging = False
        pIsForcingExecution = True
    End Sub

#End Region

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        ApplicationData.Exit()
        Return True
    End Function

    Public Overrides Sub UpdateVisibleState( _
            Optional ByVal iForce As Boolean = False)
        Dim lVisible As Boolean
        ' The command is hidden and disabled when the designer was started as an application,
        ' unless the user is a debug user. In every other case both flags passed to SetVisibility
        ' are True.
        If _
            ApplicationData.StartedAsApplication AndAlso Not QDgDebug.IsDebugUser Then
            lVisible = False
        Else
            lVisible = True
        End If

        SetVisibility(lVisible, lVisible, iForce)
    End Sub

End Class
