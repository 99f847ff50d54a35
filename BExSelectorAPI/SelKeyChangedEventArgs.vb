' Event data carrying a key's previous and new values as public fields set by the constructor.
Imports System.Windows.Forms

Public Class SelKeyChangedEventArgs
    Inherits EventArgs

    Public OldKey As String
    Public NewKey As String

    Public Sub New(ByVal iOldKey As String, ByVal iNewKey As String)
        OldKey = iOldKey
        NewKey = iNewKey
    End Sub
End Class
