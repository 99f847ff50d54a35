' Common base for this program's exceptions, forwarding each standard constructor shape, including
' the serialization one, straight to Exception.
Option Strict On
Option Explicit On
Friend Class QDxExceptionBase
    Inherits Exception

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal iMessage As [String])
        MyBase.New(iMessage)
    End Sub 'New

    Public Sub New(ByVal iMessage As [String], ByVal iInnerException As Exception)
        MyBase.New(iMessage, iInnerException)
    End Sub 'New

    ''' <summary>
    ''' Lets an exception be rebuilt from serialized data.
    ''' </summary>
    Public Sub New(ByVal iSerializationInfo As System.Runtime.Serialization.SerializationInfo, ByVal iStreamingContext As System.Runtime.Serialization.StreamingContext)
        MyBase.New(iSerializationInfo, iStreamingContext)
    End Sub 'New
End Class
