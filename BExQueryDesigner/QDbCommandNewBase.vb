''' <summary>
''' Common base for the create commands: it registers a placeholder name and caption and passes both
''' constructors straight to the base command, adding no behaviour of its own.
''' </summary>
Friend Class QDbCommandNewBase
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("New", QDgConstants.IconId.Nil, "", "?")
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
