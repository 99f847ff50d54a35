''' <summary>
''' Holds five public string fields describing one row, with no behaviour.
''' </summary>
Public Class DynF4Row
    Public WebItemName As String
    Public Parameter As String
    Public Value As String
    Public Text As String
    Public Index As String
End Class
