' Exception raised in connection with an info object, adding the object's name as a public field.
Option Strict On
Option Explicit On
Friend Class QDxInfoObjectException
    Inherits QDxExceptionBase

    ''' <summary>
    ''' No constructor sets this, so it stays Nothing until a caller assigns it.
    ''' </summary>
    Public InfoObjectName As String

    ''' <summary>
    ''' Calls the base parameterless constructor implicitly.
    ''' </summary>
    Public Sub New()
    End Sub 'New

    Public Sub New(ByVal iMessage As [String])
        MyBase.New(iMessage)
    End Sub 'New

    Public Sub New(ByVal iMessage As [String], ByVal iInnerException As Exception)
        MyBase.New(iMessage, iInnerException)
    End Sub 'New

    Public Sub New(ByVal iSerializationInfo As System.Runtime.Serialization.SerializationInfo, ByVal iStreamingContext As System.Runtime.Serialization.StreamingContext)
        MyBase.New(iSerializationInfo, iStreamingContext)
    End Sub 'New
End Class 'QDxInfoObjectException
