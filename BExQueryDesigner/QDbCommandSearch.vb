' Implements a search command that is not undoable, does not mark anything as changed and does not
' depend on the command context. Its visibility and enabled state come only from the debug-user
' check in UpdateVisibleState.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log


Friend Class QDbCommandSearch
    Inherits QDbCommandBase

#Region "Constructors"


    ''' <summary>
    ''' The parameterless Init forwards to the four-argument overload with text key "033", so the
    ''' flags set there apply on this path as well.
    ''' </summary>
    Protected Overrides Sub Init()
        Init("Search", QDgConstants.IconId.Search, "033", "Search")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)

        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsChanging = False
        pIsContextDependent = False
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
#End Region

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' Search is visible and enabled only for debug users. Other users never see it.
        Dim enableSearch As Boolean = QDgDebug.IsDebugUser()

        ' iForce is passed on unchanged, unlike commands here that hard-code the third
        ' SetVisibility argument.
        SetVisibility(enableSearch, enableSearch, iForce)
    End Sub

End Class
