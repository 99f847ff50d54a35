''' <summary>
''' The query designer as a program of its own: logs on through the logon dialog, then runs the designer on the
''' query or InfoProvider the arguments name ("BExQueryDesignerStarter.exe [-query NAME | -infoprovider NAME]").
''' </summary>
Module BExQueryDesignerStarter

    Function Main(ByVal iArgs As String()) As Integer
        If dramevel.bi.et.Communication.CommunicationFactory.LogOn() Is Nothing Then
            Return 1
        End If
        Using lDesigner As New dramevel.bi.et.QueryDesigner.QDbQueryDesigner
            For i As Integer = 0 To iArgs.Length - 2
                Select Case iArgs(i).ToLowerInvariant()
                    Case "-query", "/query"
                        lDesigner.QueryName = iArgs(i + 1)
                    Case "-infoprovider", "/infoprovider"
                        lDesigner.InfoProviderName = iArgs(i + 1)
                End Select
            Next
            lDesigner.Run(True)
        End Using
        dramevel.bi.et.Communication.CommunicationFactory.LogOff()
        Return 0
    End Function

End Module
