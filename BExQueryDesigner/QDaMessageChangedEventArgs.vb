' Event data carrying one message, which is set once in the constructor and is read-only
' afterwards.
Option Strict On
Option Explicit On
Partial Friend Class QDaMessageChangedEventArgs
    Inherits QDaEventArgs

    Public ReadOnly Message As QDbMessage

    Public Sub New(ByVal iMessage As QDbMessage)
        MyBase.New()
        Message = iMessage
    End Sub 'New
End Class
