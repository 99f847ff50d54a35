' Declares an enumerable column collection indexed by name or integer, with bulk add, sizing,
' clearing and name-to-index lookup.
Namespace BExTree
Public Interface IBExTreeColumnsCollection
    Inherits IEnumerable
    Default Property Item(ByVal iKey As String) As IBExTreeColumn
    Default Property Item(ByVal iIndex As Integer) As IBExTreeColumn
    Sub AddColumns(ByVal ParamArray iNames() As String)
    Sub SetSize(ByVal iSize As Integer)
    Function GetIndexByKey(ByVal iKey As String) As Integer
    Sub Clear()
    Sub Add(ByVal Name As String)
    ReadOnly Property Count() As Integer
End Interface
End Namespace
