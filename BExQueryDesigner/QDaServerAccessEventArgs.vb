Option Strict On
Option Explicit On
Friend Class QDaServerAccessEventArgs
    Inherits QDaEventArgs

    ' true, if server access starts, false if it stops
    Public Start As [Boolean]

    ''' <summary>
    ''' Raised in pairs: True when server access starts, False when it ends.
    ''' </summary>
    Public Sub New(ByVal iStart As [Boolean])
        MyBase.New()
        Start = iStart
    End Sub 'New
End Class 'QDaServerAccessEventArgs
