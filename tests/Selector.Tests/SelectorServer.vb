Imports SAP.Connector

''' <summary>
''' Logs on to the server stand-in for a test and off again afterwards.
''' </summary>
Public Class SelectorServer
    Implements IDisposable

    Public Sub New()
        Dim lDest As New Destination
        lDest.AppServerHost = "localhost"
        lDest.SystemNumber = 0
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = "test1234"
        lDest.Language = "EN"
        CommunicationFactory.LogOn(lDest)
    End Sub

    ''' <summary>A context as the analyzer's value help creates it, for a characteristic of the master data.</summary>
    Public Shared Function Context(ByVal iCaller As SELTCaller, ByVal iInfoObject As String) As SelContext
        Dim lContext As SelContext = SELContextFactory.GetDefaultContext(iCaller, iInfoObject)
        lContext.ValueSource.LoadInfoObject(iInfoObject, lContext.SelectionObject)
        Return lContext
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CommunicationFactory.LogOff()
    End Sub
End Class
