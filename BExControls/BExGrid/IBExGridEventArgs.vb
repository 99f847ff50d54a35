' Declares grid event data: cell positions, a key code, and settable Cancel and FinishEdit flags.
Namespace BExGrid
Public Interface IBExGridEventArgs
    Property RowNumber() As Integer
    Property ColNumber() As Integer
    Property NewRowNumber() As Integer
    Property Cancel() As Boolean
    Property KeyAscii() As Integer
    Property FinishEdit() As Boolean
End Interface
End Namespace
