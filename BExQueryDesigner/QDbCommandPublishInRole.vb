' Publishes the current query into a role through the inherited Publish and returns its result,
' which is False for a new or non-reusable query. All flags and the visibility rule come from the
' base class.
Imports dramevel.bi.et

Friend Class QDbCommandPublishInRole
    Inherits QDbCommandPublish

    Protected Overrides Sub Init()
        Init("PublishInRole", QDgConstants.IconId.Nil, "542", "Into Role")
    End Sub


    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lPublished As Boolean = False


        lPublished = Me.Publish(Target.Role)

        Return lPublished
    End Function


End Class
