Option Strict On
Option Explicit On
Partial Friend Class QDaMessageChangedEventArgs
    Inherits QDaEventArgs

    Public Sub New(ByVal iMessage As QDbMessage)
        MyBase.New()
        ' Sets the Message field, which the constructor expects from another part of this partial
        ' class.
        Message = iMessage
    End Sub 'New
End Class
