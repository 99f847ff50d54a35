''' <summary>
''' Registers a listener that keeps the detail text of a Fail call whose message is "saving
''' template", traces an exception with an inner IOException through the wad log, removes the
''' listener in Finally so later tests are unaffected, and checks that the inner message reached the
''' detail.
''' </summary>
Public Class WadLogTests

    Private Class FailListener
        Inherits TraceListener
        Public Detail As String
        Public Overrides Sub Fail(ByVal message As String, ByVal detailMessage As String)
            If message = "saving template" Then Detail = detailMessage
        End Sub
        Public Overrides Sub Write(ByVal message As String)
        End Sub
        Public Overrides Sub WriteLine(ByVal message As String)
        End Sub
    End Class

    <Fact>
    Public Sub ExceptionIsTracedWithItsInnerException()
        Dim lListener As New FailListener
        System.Diagnostics.Trace.Listeners.Add(lListener)
        Try
            dramevel.bi.et.wad.log.Trace.Exception(New Exception("outer", New IO.IOException("disk full")), "saving template")
        Finally
            System.Diagnostics.Trace.Listeners.Remove(lListener)
        End Try
        Assert.Contains("disk full", lListener.Detail)
    End Sub

End Class
