Imports SAP.Connector
Imports DataWarehouseServer

''' <summary>
''' Logs on to the server stand-in for a test and off again afterwards; puts objects into the server's store
''' the way the query designer or the analyzer saves them.
''' </summary>
Public Class OpenSaveServer
    Implements IDisposable

    Public Sub New()
        Dim lDest As New Destination
        lDest.AppServerHost = "localhost"
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = "test1234"
        lDest.Language = "EN"
        CommunicationFactory.LogOn(lDest)
    End Sub

    Public Shared ReadOnly Property Services() As IOSServicesProvider
        Get
            Return OSServicesFactory.GetOpenSaveServicesProvider(OSDataProvType.eReal)
        End Get
    End Property

    ''' <summary>A new object on the server: its key (a fresh 25-character id).</summary>
    Public Shared Function SaveObject(ByVal iKind As String, ByVal iTechName As String, ByVal iText As String, Optional ByVal iInfoProvider As String = "ZSALES_C1") As String
        Dim lKey As String = Guid.NewGuid().ToString("N").Substring(0, 25).ToUpperInvariant()
        Dim lRow As New Row
        lRow("TECHNAME") = iTechName
        lRow("TEXT") = iText
        lRow("INFOPROV") = iInfoProvider
        lRow("LAST_CHANGED") = DateTime.UtcNow.ToString("yyyyMMddHHmmss")
        lRow("LAST_CHANGED_BY") = "TESTUSER"
        Store.Put(iKind, lKey, lRow)
        Return lKey
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CommunicationFactory.LogOff()
    End Sub
End Class
