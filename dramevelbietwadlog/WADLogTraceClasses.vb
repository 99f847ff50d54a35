' Exposes shared Assert, Fail and Exception methods on a Trace class that forward directly to
' System.Diagnostics.Trace, so failures reach whatever trace listeners are configured. A Debug
' class declares a matching set of shared signatures.
Option Explicit On
Option Strict On

Public Class Trace

    Inherits System.Object

    ''' <summary>
    ''' When the caller omits a message, the default text is passed on, so an assertion failure is
    ''' never reported without some text.
    ''' </summary>
    Public Shared Sub Assert(ByVal iExpectedCondition As Boolean, Optional ByVal iAdditionalInformation As String = "No information provided")
        System.Diagnostics.Trace.Assert(iExpectedCondition, iAdditionalInformation)
    End Sub

    Public Shared Sub Fail(ByVal iAdditionalInformation As String)
        System.Diagnostics.Trace.Fail(iAdditionalInformation)
    End Sub

    Public Shared Sub Fail(ByVal iAdditionalInformation As String, ByVal iDetailedMessage As String)
        System.Diagnostics.Trace.Fail(iAdditionalInformation, iDetailedMessage)
    End Sub

    ''' <summary>
    ''' ex must not be Nothing, because its ToString(), which includes its type, message and stack
    ''' trace, becomes the detailed message.
    ''' </summary>
    Public Shared Sub Exception(ByVal ex As System.Exception, Optional ByVal iAdditionalInformation As String = Nothing)
        System.Diagnostics.Trace.Fail(iAdditionalInformation, ex.ToString())
    End Sub

End Class

Public Class Debug

    Inherits System.Object


    ' Debug
    Public Shared Sub Assert(ByVal iExpectedCondition As Boolean, Optional ByVal iAdditionalInformation As String = "No information provided")

    End Sub

    Public Shared Sub Assert(ByVal iExpectedCondition As Boolean, ByVal iAdditionalInformation As String, ByVal iDetailedMessage As String)

    End Sub

    Public Shared Sub Fail(ByVal iAdditionalInformation As String)

    End Sub

    Public Shared Sub Fail(ByVal iAdditionalInformation As String, ByVal iDetailedMessage As String)

    End Sub

    Public Shared Sub Exception(ByVal ex As System.Exception, Optional ByVal iAdditionalInformation As String = Nothing)

    End Sub

    ''' <summary>
    ''' This takes the message first, so calls that pass the arguments in either order still
    ''' compile.
    ''' </summary>
    Public Shared Sub Exception(ByVal iAdditionalInformation As String, ByVal ex As System.Exception)

    End Sub

End Class
