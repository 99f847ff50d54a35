''' <summary>
''' View command for the assistant panel, initialized without an area type. It is always enabled but
''' shown only when the debug check reports a debug user.
''' </summary>
Friend Class QDbCommandViewAssistant
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewAssistant", QDgConstants.IconId.Assistant, "001", "Assistant")
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(QDgDebug.IsDebugUser(), True, iForce)
    End Sub
End Class
