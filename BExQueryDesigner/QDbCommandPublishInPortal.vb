' Publishes the current query into the portal through the inherited Publish, and limits visibility
' to connections that may change roles.
Imports dramevel.bi.et
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common

Friend Class QDbCommandPublishInPortal
    Inherits QDbCommandPublish


    Protected Overrides Sub Init()
        Init("PublishInPortal", QDgConstants.IconId.Nil, "540", "Into Portal")
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Return Me.Publish(Target.Portal)
    End Function

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lVisible As Boolean = False
        Dim lRegistered As Boolean = False

        ' Read on every update, so the first flag always follows the current connection's
        ' CanChangePFCGRoles. The second flag keeps the base rule of a saved, non-empty query.
        lRegistered = CommunicationFactory.SAPConnection.CanChangePFCGRoles


        If Me.CurrentQuery Is Nothing Then
            Me.SetVisibility(lRegistered, False, iForce)
        Else
            Dim lOne As Integer = If(Me.CurrentQuery.IsEmptyQuery OrElse Me.CurrentQuery.IsNew, 0, 1)
            lVisible = lOne <> 0
            Me.SetVisibility(lRegistered, lVisible, iForce)
        End If
    End Sub
End Class
