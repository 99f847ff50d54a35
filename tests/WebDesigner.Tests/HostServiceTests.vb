' Tests for the host service provider, which turns a data_provider XML node into a data provider.
' The first test logs on, sets query ZSALES_Q001 on DP_1 through the application's command
' parameters, and saves a query view. It then expects the provider for the node to come back named
' "DATA" and checks its result grid. Without a logon, the provider must return Nothing.
Imports dramevel.bi.et.wad.hosted
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication

Public Class HostServiceTests

    Private Shared Sub LogOn()
        Dim lDest As New SAP.Connector.Destination
        lDest.AppServerHost = "localhost"
        lDest.SystemNumber = 0
        lDest.Client = 1
        lDest.Username = "testuser"
        lDest.Password = "test1234"
        lDest.Language = "EN"
        CommunicationFactory.LogOn(lDest)
    End Sub

    Private Shared Function DataProviderNode() As Xml.XmlElement
        Dim lDoc As New Xml.XmlDocument
        ' Node naming DP_1, the provider the first test sets up.
        lDoc.LoadXml("<data_provider name=""DP_1"" />")
        Return lDoc.DocumentElement
    End Function

    <Fact>
    Public Sub TheHostHandsAFormTheDataProviderOfItsQueryView()
        LogOn()
        Try
            Dim lApp As New BExApplication
            Dim lParameter As New BExParameter
            lParameter.Add("QUERY", 0, "ZSALES_Q001")
            lParameter.Add("INFOCUBE", 0, "ZSALES_C1")
            lParameter.Add("DATA_PROVIDER", 0, "DP_1")
            lParameter.Add("CMD", 0, "SET_DATA_PROVIDER")
            ' A single Process call runs the SET_DATA_PROVIDER command with the query and cube
            ' given alongside it.
            lApp.Process(lParameter)
            lApp.DataProviders("DP_1").SaveView("0QUERYVIEW_1", "Sales", True)

            Dim lProvider As IWADHostServicesProvider = New WADHostServiceProviderImpl
            Dim lDataProvider As BExDataProvider = lProvider.obtainDataprovider(DataProviderNode())
            Assert.Equal("DATA", lDataProvider.Name)
            ' Switched to synchronous so Result holds data when it is read on the next line.
            lDataProvider.Application.Synchronize = True
            Dim lGrid As BExGrid = lDataProvider.Result.Grid
            ' Cell (0, 0) holds the characteristic's caption and (0, 1) its first value.
            Assert.Equal("Country", lGrid.Data(0, 0))
            Assert.Equal("Germany", lGrid.Data(0, 1))
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub WithoutALogOnThereIsNoDataProvider()
        Dim lProvider As IWADHostServicesProvider = New WADHostServiceProviderImpl
        Assert.Null(lProvider.obtainDataprovider(DataProviderNode()))
    End Sub

End Class
