''' <summary>
''' View command for the InfoProvider panel, tied to the InfoProvider area. It is always visible and
''' enabled, with no dependence on whether a query is open.
''' </summary>
Friend Class QDbCommandViewInfoProvider
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewInfoProvider", QDgConstants.IconId.InfoProvider, "020", "InfoProvider", QDeAreaType.InfoProvider)
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub
End Class
