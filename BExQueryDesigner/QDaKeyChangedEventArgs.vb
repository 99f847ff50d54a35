' Event data carrying an entry's key before and after a change.
Option Strict On
Option Explicit On
Friend Class QDaKeyChangedEventArgs
    Inherits QDaEventArgs

    Public OldKey As [String]
    Public NewKey As [String]

    Public Sub New(ByVal iOldKey As [String], ByVal iNewKey As [String])
        MyBase.New()
        OldKey = iOldKey
        NewKey = iNewKey
    End Sub 'New
End Class 'QDaKeyChangedEventArgs
