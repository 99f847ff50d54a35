' Select-all command that is kept permanently hidden and disabled. Every visibility update forces
' it invisible and disabled regardless of the force argument, and Init switches off context
' dependence after the base initialisation, so the selection never influences it.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log


Friend Class QDbCommandSelectAll
    Inherits QDbCommandBase

#Region "Constructors"


    Protected Overrides Sub Init()
        Init("SelectAll", QDgConstants.IconId.Nil, "240", "Select all")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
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

    '''<summary>Updates this Commandes Visible State.</summary>
    '''<remarks>@see QDbCommand.UpdateVisibleState</remarks>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        'hide select all command
        SetVisibility(False, False, True)
    End Sub

End Class
