''' <summary>
''' View command for the documents panel, tied to the documents area. It relies on the base rules
''' for executing and for visibility.
''' </summary>
Friend Class QDbCommandViewDocumentation
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewDocumentation", QDgConstants.IconId.Documents, "012", "Documents", QDeAreaType.Documents)
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

End Class
