' Publishes the current query to the broadcaster target through the inherited Publish, overriding
' only the name, text key and default text. The base class's flags and visibility rule apply
' unchanged, and a new or non-reusable query yields False.
Imports dramevel.bi.et

Friend Class QDbCommandPublishInBroadcaster
    Inherits QDbCommandPublish

    Protected Overrides Sub Init()
        Init("PublishInBroadcaster", QDgConstants.IconId.Nil, "541", "BEx Broadcaster")
    End Sub


    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Return Me.Publish(Target.Broadcaster)

    End Function

End Class
