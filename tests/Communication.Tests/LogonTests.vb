Imports SAP.Connector

''' <summary>
''' Logon, system information and logoff through CommunicationFactory, against the server stand-in.
''' </summary>
<Collection("Server")>
Public Class LogonTests

    Friend Shared Function TestDestination(ByVal iPassword As String) As Destination
        Dim lDest As New Destination
        lDest.AppServerHost = "localhost"
        lDest.SystemNumber = 0
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = iPassword
        lDest.Language = "EN"
        Return lDest
    End Function

    <Fact>
    Public Sub LogOnWithDestinationOpensTheMainConnection()
        Dim lChanged As BExCommunicationEventArgs = Nothing
        Dim lHandler As CommunicationFactory.MainConnectionChangedEventHandler = Sub(e) lChanged = e
        AddHandler CommunicationFactory.MainConnectionChanged, lHandler
        Try
            Dim lConnection As BExSAPConnection = CommunicationFactory.LogOn(TestDestination("test1234"))
            Assert.NotNull(lConnection)
            Assert.True(CommunicationFactory.Connected)
            Assert.Same(lConnection, CommunicationFactory.SAPConnection)
            Assert.Same(lConnection, lChanged.Connection)
        Finally
            RemoveHandler CommunicationFactory.MainConnectionChanged, lHandler
            CommunicationFactory.LogOff()
        End Try
    End Sub

End Class
