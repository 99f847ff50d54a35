' Opens the properties view for the query as a whole and is shown whenever the query has a real
' info provider.
Imports dramevel.bi.et.common

Friend Class QDbCommandPropertiesQuery
    Inherits QDbCommandBase


    Protected Overrides Sub Init()
        Init("PropertiesQuery", QDgConstants.IconId.PropertiesQuery, "026", "Query Properties")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pToolTip = QDgGlobal.TextPool("028", "Query Properties")
        Me.pIsUndoable = False
        Me.pIsContextDependent = False
        Me.pIsChanging = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        ' Clears the view selection and rebuilds the command context from the current query before
        ' asking for the ViewProperties view, so DoViewCommand runs against that fresh context.
        ' The command always reports success.
        DeselectCurrentView()
        Me.CurrentCommandManager.CalculateContext(Me.CurrentQuery)
        Me.CurrentCommandManager.DoViewCommand("ViewProperties", QDeViewOpenMode.Open)
        Return True
    End Function

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        If Me.CurrentQuery Is Nothing Then
            Me.SetVisibility(True, False, iForce)
        Else
            ' Is compares references, so the second flag is True only when the query holds an info
            ' provider other than the shared Empty instance.
            Me.SetVisibility(True, Not Me.CurrentQuery.InfoProvider Is QDbInfoProvider.Empty, iForce)
        End If
    End Sub
End Class
