Option Strict On
''' <summary>
''' Exception tied to one element. The caller fills Uid after construction.
''' </summary>
Friend Class QDxElementException
    Inherits QDxExceptionBase

    ''' The Uid of the element in conjunction with which the exception occured
    Public Uid As String

    ''' <summary>
    ''' Uses the base default message, and Uid stays Nothing until set.
    ''' </summary>
    Public Sub New()
    End Sub 'New

    Public Sub New(ByVal iMessage As [String])
        MyBase.New(iMessage)
    End Sub 'New

    Public Sub New(ByVal iMessage As [String], ByVal iInnerException As Exception)
        MyBase.New(iMessage, iInnerException)
    End Sub 'New
    ''' <summary>
    ''' Required for exception serialization. Only base exception state is passed to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal iSerializationInfo As System.Runtime.Serialization.SerializationInfo, ByVal iStreamingContext As System.Runtime.Serialization.StreamingContext)
        MyBase.New(iSerializationInfo, iStreamingContext)
    End Sub 'New
End Class 'QDxElementException
