' Redisplays the current query in the main window through QDbViewManager.Display. The command is
' not undoable, does not change the query and does not depend on the context, and it is always
' offered with both flags True.
Imports dramevel.bi.et
Imports dramevel.bi.et.QueryDesigner.UI
Imports dramevel.bi.et.common
Imports System.Windows.Forms

Friend Class QDbCommandRefresh
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("Refresh", QDgConstants.IconId.Refresh, "596", "Refresh")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pIsUndoable = False
        Me.pIsChanging = False
        Me.pIsContextDependent = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Me.SetVisibility(True, True, iForce)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        ' If either the query or the main window is missing, nothing is redrawn, yet the command
        ' still reports success.
        If Not Me.CurrentQuery Is Nothing AndAlso Not Me.MainWindow Is Nothing Then
            QDbViewManager.Display(Me.CurrentQuery, Me.MainWindow)
        End If
        Return True
    End Function

End Class
