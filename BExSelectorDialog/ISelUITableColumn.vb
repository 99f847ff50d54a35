''' <summary>
''' Read-only key and display text that identify one table column.
''' </summary>
Friend Interface ISelUITableColumn
    ReadOnly Property Key() As String
    ReadOnly Property Text() As String
End Interface
