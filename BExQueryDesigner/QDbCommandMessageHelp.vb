''' <summary>
''' Help command for a selected message: it keeps the base class's message lookup and visibility
''' rules and adds only an icon taken from that message.
''' </summary>
Friend Class QDbCommandMessageHelp
    Inherits QDbCommandMessageBase

    Protected Overrides Sub Init()
        Init("MessageHelp", QDgConstants.IconId.Nil, "099", "Error help")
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

    ''' <summary>
    ''' The icon reflects the last context visibility update, because that update is where the base
    ''' class sets pMessage.
    ''' </summary>
    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' The icon follows the message's own icon. Without a message the getter yields 0,
            ' the Integer default.
            If pMessage IsNot Nothing Then
                Return pMessage.IconId
            End If
        End Get
    End Property
End Class
