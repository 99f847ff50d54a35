Option Explicit On
Option Strict On

Partial Friend MustInherit Class QDpPropertyBase

    ''' <summary>The message attached to the property (Message).</summary>
    Protected pMessage As QDbMessage

End Class
