''' <summary>
''' Raised by CommunicationFactory when the selected communication method has no adapter for a
''' function group.
''' </summary>
Public Class ExceptionMethodNotSupported
    Inherits Exception

    Public Sub New(ByVal iMethod As String, ByVal iFunctionGroup As String)
        MyBase.New("Communication method " & iMethod & " does not support " & iFunctionGroup)
    End Sub
End Class
