''' <summary>
''' View command for the server messages panel, with an empty text key and default text and no area
''' type. The base rules apply throughout.
''' </summary>
Friend Class QDbCommandViewServerMessages
    Inherits QDbCommandViewBase
    Protected Overrides Sub Init()
        Init("ViewServerMessages", QDgConstants.IconId.ServerError, "", "")
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

End Class
