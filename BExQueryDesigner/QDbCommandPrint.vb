' Defines a Print command that is not undoable, does not change the query and is context
' dependent. Execution uses the inherited base implementation, since ExecuteCommand is not
' overridden here.
Imports dramevel.bi.et
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common
Imports dramevel.bi.et.QueryDesigner.UI

Friend Class QDbCommandPrint
    Inherits QDbCommandBase


    Protected Overrides Sub Init()
        Init("Print", QDgConstants.IconId.Nil, "025", "Print...")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pIsUndoable = False
        Me.pIsChanging = False
        Me.pIsContextDependent = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Ignores iForce and always passes False, True, False, so the result never depends on whether
    ''' a query is loaded.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Me.SetVisibility(False, True, False)
    End Sub

End Class
