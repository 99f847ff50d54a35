''' <summary>
''' Builds a where-used list for the whole current query rather than for a selection, and opens the
''' where-used panel.
''' </summary>
Friend Class QDbCommandWhereUsedQuery
    Inherits QDbCommandBase
    Protected Overrides Sub Init()
        Init("WhereUsedQuery", QDgConstants.IconId.WhereUsed, "043", "Where used list")
    End Sub
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsContextDependent = False
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lQuery As QDbQuery = Nothing
        lQuery = CurrentQuery
        ' Only a reusable, already saved query is processed. Otherwise ExecuteCommand returns
        ' False and leaves the where-used manager untouched.
        If lQuery.Reusable AndAlso Not lQuery.IsNew Then
            ' The flag is True because this branch is reached only for a reusable query.
            QDbWhereUsedManager.InitWhereUsed(True)
            QDbWhereUsedManager.InternalReferences.AddElementInfo(lQuery, False)
            QDbWhereUsedManager.ExternalReferences.AddElementInfo(lQuery, True)
            QDbWhereUsedManager.Display(MainWindow)
            CurrentCommandManager.DoViewCommand(QDeAreaType.WhereUsedInfo, QDeViewOpenMode.Open)
            Return True
        End If
    End Function

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lVisible As Boolean = False
        If CurrentQuery Is Nothing Then
            SetVisibility(True, False, iForce)
            Exit Sub
        End If
        ' Enabling checks only that the query is non-empty and not new. A non-reusable query can
        ' therefore enable the command while ExecuteCommand still returns False.
        lVisible = Not CurrentQuery.IsEmptyQuery() AndAlso Not CurrentQuery.IsNew
        SetVisibility(True, lVisible, iForce)
    End Sub
End Class
