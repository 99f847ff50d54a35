''' <summary>
''' View command for the exceptions panel, tied to the exception area. With a query open it is
''' always visible and enabled. Without one, the base rule leaves it visible but disabled.
''' </summary>
Friend Class QDbCommandViewExceptions
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewExceptions", QDgConstants.IconId.Exceptions, "013", "Exceptions", QDeAreaType.Exception)
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lVisible As Boolean = True
        If CurrentQuery Is Nothing Then
            MyBase.UpdateVisibleState(iForce)
            Exit Sub
        End If
        SetVisibility(True, lVisible, iForce)
    End Sub
End Class
