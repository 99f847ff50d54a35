' Logs on, reads system details and logs off through the shared CommunicationFactory, with each
' test ending in LogOff inside a Finally so the next test starts disconnected. TestDestination
' builds the connection settings, and the password decides whether the server accepts the logon
' ("test1234") or refuses it ("wrong"). The dialog test answers the modal logon dialog from a
' timer, and the event tests attach to the shared MainConnectionChanged event and detach again.
' Because these tests are in the "Server" collection, they do not run in parallel with other tests
' that use CommunicationFactory's state.
Imports SAP.Connector

''' <summary>
''' Logon, system information and logoff through CommunicationFactory, against the server stand-in.
''' </summary>
<Collection("Server")>
Public Class LogonTests

    ''' <summary>
    ''' Friend so that ServicesTests can log on with the same settings; only the password varies
    ''' between tests.
    ''' </summary>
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
        ' The lambda keeps the arguments of the last MainConnectionChanged event raised.
        Dim lHandler As CommunicationFactory.MainConnectionChangedEventHandler = Sub(e) lChanged = e
        AddHandler CommunicationFactory.MainConnectionChanged, lHandler
        Try
            Dim lConnection As BExSAPConnection = CommunicationFactory.LogOn(TestDestination("test1234"))
            Assert.NotNull(lConnection)
            Assert.True(CommunicationFactory.Connected)
            Assert.Same(lConnection, CommunicationFactory.SAPConnection)
            ' The event must have carried the new main connection.
            Assert.Same(lConnection, lChanged.Connection)
        Finally
            ' The event is shared, so the handler is removed before LogOff to keep it from
            ' outliving this test.
            RemoveHandler CommunicationFactory.MainConnectionChanged, lHandler
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub LogOnWithWrongPasswordIsRefusedAndKeepsThePreviousConnection()
        Dim lFirst As BExSAPConnection = CommunicationFactory.LogOn(TestDestination("test1234"))
        Try
            ' A refused logon returns Nothing and reports not connected, yet SAPConnection still
            ' points at the first connection.
            Assert.Null(CommunicationFactory.LogOn(TestDestination("wrong")))
            Assert.False(CommunicationFactory.Connected)
            Assert.Same(lFirst, CommunicationFactory.SAPConnection)
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub LogOnThroughTheDialogRefusesAWrongPasswordAndThenConnects()
        Dim lRefusal As String = Nothing
        ' Polls every 100 ms for the form named LogonDialog; LogOn below shows that dialog
        ' modally, and the ticks are handled by the dialog's message loop.
        Dim lTimer As New Timer With {.Interval = 100}
        Dim lStep As Integer = 0
        AddHandler lTimer.Tick,
            Sub()
                Dim lDialog As Form = System.Windows.Forms.Application.OpenForms("LogonDialog")
                If lDialog Is Nothing Then Return
                ' Counts the ticks that find the dialog: the first enters the wrong password, the
                ' second enters the right one, and later ticks do nothing.
                lStep += 1
                If lStep = 1 Then
                    lDialog.Controls("txtUser").Text = "testuser"
                    lDialog.Controls("txtPassword").Text = "wrong"
                    CType(lDialog.Controls("btnOK"), Button).PerformClick()
                    ' The error label is read right after the click, so the refusal must be shown
                    ' while the dialog stays open.
                    lRefusal = lDialog.Controls("lblError").Text
                ElseIf lStep = 2 Then
                    lDialog.Controls("txtPassword").Text = "test1234"
                    CType(lDialog.Controls("btnOK"), Button).PerformClick()
                End If
            End Sub
        lTimer.Start()
        Try
            ' IntPtr.Zero gives the dialog no owner window, and the call blocks while the dialog
            ' is open.
            Dim lConnection As BExSAPConnection = CommunicationFactory.LogOn(IntPtr.Zero, False)
            Assert.False(String.IsNullOrEmpty(lRefusal))
            Assert.NotNull(lConnection)
            Assert.True(CommunicationFactory.Connected)
            ' The user name typed in lowercase comes back in uppercase from the server.
            Assert.Equal("TESTUSER", lConnection.BWUser)
        Finally
            ' Disposing the timer stops it, so it cannot act on a dialog opened by a later test.
            lTimer.Dispose()
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub LogOnAfterFileModeCallsTheServer()
        ' File mode swaps RZX0 for the file-based implementation, and LogOn must switch it back to
        ' RFC.
        CommunicationFactory.SetCommunicationMethod(CommunicationFactory.BExCommunicationMethod.File)
        Assert.IsType(Of RZX0file)(CommunicationFactory.RZX0)
        CommunicationFactory.LogOn(TestDestination("test1234"))
        Try
            Assert.Equal(CommunicationFactory.BExCommunicationMethod.RFC, CommunicationFactory.CommunicationMethod)
            Assert.IsNotType(Of RZX0file)(CommunicationFactory.RZX0)
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub SystemInformationIsReadAtLogon()
        Dim lConnection As BExSAPConnection = CommunicationFactory.LogOn(TestDestination("test1234"))
        Try
            Assert.Equal("DWH", lConnection.BWSystem)
            Assert.Equal("TESTUSER", lConnection.BWUser)
            Assert.Equal("001", lConnection.BWClient)
            Assert.Equal("EN", lConnection.BWLanguage)
            Assert.Equal("701", lConnection.ServerRelease)
            ' Both version checks must accept the release that the server reports.
            Assert.True(lConnection.CheckServerVersion("70016"))
            Assert.True(lConnection.IsNW70ServerOrHigher)
            Assert.Equal("MM/dd/yyyy", lConnection.DateMask)
            Assert.Equal(",", lConnection.NumberGroupSeperator)
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub DebugLevelSetOnTheServerIsReadBack()
        Dim lConnection As BExSAPConnection = CommunicationFactory.LogOn(TestDestination("test1234"))
        Try
            ' Only the current setting is changed; GetDebugLevelSettings reloads both values, and
            ' the user setting must stay endUser.
            lConnection.SetDebugLevel(BExSAPConnection.BExDebugLevel.sapDebug)
            lConnection.GetDebugLevelSettings()
            Assert.Equal(BExSAPConnection.BExDebugLevel.sapDebug, lConnection.CurrentDebugSetting)
            Assert.Equal(BExSAPConnection.BExDebugLevel.endUser, lConnection.UserDebugSetting)
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub LogOffClosesTheConnectionAndRaisesMainConnectionChanged()
        Dim lConnection As BExSAPConnection = CommunicationFactory.LogOn(TestDestination("test1234"))
        ' The underlying SAP.Connector connection is kept so it can be checked after LogOff, which
        ' clears SAPConnection.
        Dim lSapConnection As SAP.Connector.Connection = lConnection.Connection
        Dim lRaised As Boolean
        Dim lChanged As BExCommunicationEventArgs = Nothing
        Dim lHandler As CommunicationFactory.MainConnectionChangedEventHandler = Sub(e)
                                                                                      lRaised = True
                                                                                      lChanged = e
                                                                                  End Sub
        AddHandler CommunicationFactory.MainConnectionChanged, lHandler
        Try
            CommunicationFactory.LogOff()
            Assert.True(lRaised)
            ' LogOff raises the event with no connection in it.
            Assert.Null(lChanged.Connection)
            Assert.False(CommunicationFactory.Connected)
            Assert.Null(CommunicationFactory.SAPConnection)
            Assert.False(lSapConnection.IsOpen)
        Finally
            RemoveHandler CommunicationFactory.MainConnectionChanged, lHandler
        End Try
    End Sub

End Class
