''' <summary>
''' Minimal command with a placeholder name, no icon, an empty text key and "?" as text. It only
''' forwards construction and initialization to the base command.
''' </summary>
Friend Class QDbCommandTemplate
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("CommandBase", QDgConstants.IconId.Nil, "", "?")
    End Sub
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
End Class
