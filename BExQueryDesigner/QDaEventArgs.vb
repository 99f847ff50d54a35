' Base event data class; Empty is a shared instance with no payload.
Option Strict On
Option Explicit On
Friend Class QDaEventArgs
    Inherits EventArgs

    Public Shared ReadOnly Empty As New QDaEventArgs

    Public Sub New()
        MyBase.New()
    End Sub
End Class
