''' <summary>
''' View command for the search results panel. Both its visibility and its enabled state follow the
''' debug-user check, so other users never see it.
''' </summary>
Friend Class QDbCommandViewSearchResults
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewSearchResults", QDgConstants.IconId.Search, "035", "Search results")
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lVisible As Boolean = QDgDebug.IsDebugUser
        SetVisibility(lVisible, lVisible, iForce)
    End Sub
End Class
