' Search command variant that sets only its own name, icon and text; all searching behaviour comes
' from QDbCommandSearch unchanged.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log


Friend Class QDbCommandSearchNext
    Inherits QDbCommandSearch

#Region "Constructors"


    Protected Overrides Sub Init()
        Init("SearchNext", QDgConstants.IconId.SearchNext, "034", "Search next")
    End Sub

#End Region
    '''<summary>Constructor</summary>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

End Class
