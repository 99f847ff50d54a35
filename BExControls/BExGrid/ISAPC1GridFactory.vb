' Declares a factory creating an IBExGrid from text, a key and a node object.
Namespace BExGrid
Public Interface ISAPC1GridFactory
    Function NewGrid(ByVal iText As String, ByVal iKey As String, ByVal iNode As Object) As IBExGrid
End Interface
End Namespace
