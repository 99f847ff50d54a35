''' <summary>
''' Event argument carrying the BExSAPConnection an event refers to.
''' </summary>
Public Class BExCommunicationEventArgs

    Public Connection As BExSAPConnection

    Sub New(ByVal iConnection As BExSAPConnection)
        Connection = iConnection
    End Sub

End Class
