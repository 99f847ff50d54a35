' Declares column event data: the column's name and index, both read-only.
Namespace BExTree
Public Interface IBExTreeColumnEventArgs
    ReadOnly Property ColumnName() As String
    ReadOnly Property ColumnIndex() As Integer
End Interface
End Namespace
