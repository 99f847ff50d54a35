''' <summary>
''' View command for the cells panel. IsAreaType accepts every area the cell check accepts, not just
''' the normal cell area. It is enabled only for a non-initial query whose sheet has exactly two
''' structures, and without a query the base rule applies.
''' </summary>
Friend Class QDbCommandViewCells
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewCells", QDgConstants.IconId.Cells, "004", "Cells", QDeAreaType.CellNormal)
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
    Public Overrides ReadOnly Property IsAreaType(ByVal iAreaType As QDeAreaType) As Boolean
        Get
            Return QDgGlobal.AreaChecks.AreaIsCell(iAreaType)
        End Get
    End Property

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        Dim lVisible As Boolean
        If CurrentQuery Is Nothing Then
            MyBase.UpdateVisibleState(iForce)
            Exit Sub
        End If
        lVisible = Not CurrentQuery.IsInitial
        If lVisible Then
            ' Example: a sheet with one structure leaves the command visible but disabled.
            lVisible = CurrentQuery.Sheet.StructureCount = 2
        End If
        SetVisibility(True, lVisible, iForce)
    End Sub
End Class
