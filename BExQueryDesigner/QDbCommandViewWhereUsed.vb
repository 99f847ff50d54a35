''' <summary>
''' View command for the where-used panel, tied to the where-used info area. It relies on the base
''' rules for executing and for visibility.
''' </summary>
Friend Class QDbCommandViewWhereUsed
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewWhereUsed", QDgConstants.IconId.WhereUsed, "043", "Where used list", QDeAreaType.WhereUsedInfo)
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

End Class
