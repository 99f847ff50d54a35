''' <summary>
''' Read-only pairing of a key string with its display text.
''' </summary>
Friend Interface ISelUIKeyTextValue

    ReadOnly Property Key() As String
    ReadOnly Property Text() As String
End Interface
