''' <summary>
''' Carries the old and new key of a key change, set by the constructor into public fields.
''' </summary>
Public Class BExCWKeyChangedEventArgs
    Inherits System.EventArgs

    Public OldKey As String
    Public NewKey As String

    Public Sub New(ByVal iOldKey As String, ByVal iNewKey As String)
        OldKey = iOldKey
        NewKey = iNewKey
    End Sub
End Class
