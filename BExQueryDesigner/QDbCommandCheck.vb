''' <summary>Check the query.</summary>
''' <remarks>Updates the message manager.</remarks>
Friend Class QDbCommandCheck
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("Check", QDgConstants.IconId.Check, "537", "Check")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' The tooltip holds the longer "Check Query" wording, while Init supplies the short
        ' menu text.
        pToolTip = QDgGlobal.TextPool("005", "Check Query")
        ' Checking does not modify the query, so it is neither undoable nor flagged as
        ' changing.
        pIsUndoable = False
        pIsChanging = False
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
    ''' <remarks>The query instance will be checked.</remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim query As QDbQuery

        query = CurrentQuery
        ' With no current query nothing is checked and the message area stays closed.
        If query IsNot Nothing Then
            query.Check()
            CurrentCommandManager.DoViewCommand( _
                QDeAreaType.Message, _
                QDeViewOpenMode.Open)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Updates the message area and the message manager.
    ''' </summary>
    Protected Overrides Sub AfterCommandExecute()
        MyBase.AfterCommandExecute()
        ' Runs after execution so the message manager reports on the check that just ran.
        QDbMessageManager.CheckQuery( _
            CurrentQuery, _
            ApplicationData.MainWindow, _
            False, True)
    End Sub

    ''' <summary>
    ''' Updates the visible and enabled state of the command's associated control
    ''' based on a given <see cref="QDcCommandContext">command context</see>.
    ''' </summary>
    ''' <param name="iForce">False, if necessary revalidation test may be skipped</param>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim isEnabled As Boolean = False

        ' The command stays visible without a query and is only disabled; an empty query also
        ' disables it.
        If CurrentQuery Is Nothing Then
            SetVisibility(True, False, iForce)
        Else
            isEnabled = Not CurrentQuery.IsEmptyQuery()
            SetVisibility(True, isEnabled, iForce)
        End If
    End Sub

End Class
