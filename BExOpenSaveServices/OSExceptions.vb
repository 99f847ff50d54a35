' Defines the exceptions for open/save services. Three classes carry only a message, and two of
' those can also wrap an inner exception. OSFatalServerMsgException keeps a fixed message and
' exposes the BExMessages object it was given through Messages.
Imports dramevel.bi.et.common.BExMsg

Public Class OSInternalErrorException
    Inherits Exception

    Public Sub New(ByVal piMessage As String)
        MyBase.New(piMessage)
    End Sub

    Public Sub New(ByVal piMessage As String, ByVal piInnerException As Exception)
        MyBase.New(piMessage, piInnerException)
    End Sub

End Class

Public Class OSServerErrorException
    Inherits Exception

    Public Sub New(ByVal piMessage As String)
        MyBase.New(piMessage)
    End Sub

    Public Sub New(ByVal piMessage As String, ByVal piInnerException As Exception)
        MyBase.New(piMessage, piInnerException)
    End Sub

End Class

Public Class OSInvalidArgumentException
    Inherits Exception

    Public Sub New(ByVal piMessage As String)
        MyBase.New(piMessage)
    End Sub

End Class


''' <summary>
''' Its base message is always the same fixed text, so callers must read Messages for the details.
''' </summary>
Public Class OSFatalServerMsgException
    Inherits Exception

    ''' <summary>
    ''' Protected, so derived classes can reach the stored messages directly.
    ''' </summary>
    Protected mMessages As BExMessages

    Public Sub New(ByVal piMessages As BExMessages)
        MyBase.New("Fatal Server Message Exception.")
        ' The reference is stored as given, with no Nothing check.
        mMessages = piMessages
    End Sub


    Public ReadOnly Property Messages() As BExMessages
        Get
            Return mMessages
        End Get
    End Property
End Class
