''' <summary>
''' This command adds no execution of its own.
''' </summary>
Friend Class QDbCommandNewFormatter
    Inherits QDbCommandNewBase

    Protected Overrides Sub Init()
        Init("NewFormatter", QDgConstants.IconId.Nil, "102", "New formatter...")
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
    ''' Updates the visible state for the NewFormatter command.<br/>
    ''' Visibility and enabled state are dependent on the current context or selection.
    ''' </summary>
    ''' <param name="iForce"> </param>
    Public Overrides Sub UpdateVisibleState(ByVal Optional iForce As Boolean = False)
        ' Hidden and disabled when updated without a context. iForce is only passed on to
        ' SetVisibility.
        SetVisibility(False, False, iForce)
    End Sub
End Class
