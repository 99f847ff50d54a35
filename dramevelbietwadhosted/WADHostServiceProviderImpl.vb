' Implements the host services with fixed results that ignore the arguments passed in. Both public
' obtain methods delegate to a private shared overload. When a connection exists, that overload
' sends a SET_DATA_PROVIDER command to a new BExApplication and returns the provider registered
' there under the name DATA. canObtainDataprovider answers True for every node, and the
' interactive name request returns DP_1.
Imports BExAnalyzer = dramevel.bi.et.analyzer.api
Imports System.Windows.Forms


Public Class WADHostServiceProviderImpl
Implements IWADHostServicesProvider
    ''' <summary>
    ''' Returns Nothing when not connected or when the query is empty; otherwise the provider is
    ''' selected by query and InfoCube together.
    ''' </summary>
    Private Shared Function obtainDataprovider(ByVal iQuery As String, ByVal iInfocube As String) As BExAnalyzer.BExDataProvider
        If (Not dramevel.bi.et.Communication.CommunicationFactory.Connected) Then Return Nothing
        If iQuery = String.Empty Then Return Nothing

        Dim l_BEx As New BExAnalyzer.BExApplication
        Dim l_cmd As New BExAnalyzer.BExParameter
        l_cmd.Add("CMD", BExAnalyzer.BExParameter.e_Types.lng, "SET_DATA_PROVIDER")
        l_cmd.Add("DATA_PROVIDER", BExAnalyzer.BExParameter.e_Types.lng, "DATA")
        l_cmd.Add("INFOCUBE", BExAnalyzer.BExParameter.e_Types.lng, iInfocube)
        l_cmd.Add("QUERY", BExAnalyzer.BExParameter.e_Types.lng, iQuery)
        l_BEx.Process(l_cmd)

        ' The key DATA must match the DATA_PROVIDER value sent in the command.
        Return l_BEx.DataProviders.Item("DATA")
    End Function

    ''' <summary>
    ''' Same guards and lookup as the overload above, but selects the provider through a single
    ''' query-view identifier sent as DATA_PROVIDER_ID.
    ''' </summary>
    Private Shared Function obtainDataprovider(ByVal iQueryView As String) As BExAnalyzer.BExDataProvider
        If (Not dramevel.bi.et.Communication.CommunicationFactory.Connected) Then Return Nothing
        If iQueryView = String.Empty Then Return Nothing

        Dim l_BEx As New BExAnalyzer.BExApplication
        Dim l_cmd As New BExAnalyzer.BExParameter
        l_cmd.Add("CMD", BExAnalyzer.BExParameter.e_Types.lng, "SET_DATA_PROVIDER")
        l_cmd.Add("DATA_PROVIDER", BExAnalyzer.BExParameter.e_Types.lng, "DATA")
        l_cmd.Add("DATA_PROVIDER_ID", BExAnalyzer.BExParameter.e_Types.lng, iQueryView)
        l_BEx.Process(l_cmd)

        Return l_BEx.DataProviders.Item("DATA")
    End Function

    Function canObtainDataprovider(ByVal iNode As System.Xml.XmlElement) As Boolean Implements IWADHostServicesProvider.canObtainDataprovider
        Return True
    End Function

    Function obtainDataproviderByName(ByVal iDPName As String, ByVal iDocumentNode As System.Xml.XmlNode) As BExAnalyzer.BExDataProvider Implements IWADHostServicesProvider.obtainDataprovider
        Return WADHostServiceProviderImpl.obtainDataprovider("0D_DX_M01_Q0005_PH", "0D_DX_M01")
    End Function

    ''' <summary>
    ''' Maps the node-based interface overload onto the query-view variant.
    ''' </summary>
    Function obtainDataproviderByNode(ByVal iNode As System.Xml.XmlElement) As BExAnalyzer.BExDataProvider Implements IWADHostServicesProvider.obtainDataprovider
        Return WADHostServiceProviderImpl.obtainDataprovider("0QUERYVIEW_1")
    End Function

    Function obtainNewDataproviderNameInteractive(ByVal iNode As System.Xml.XmlElement, Optional ByVal OperationMode As IWADHostServicesProvider.EnumObtainDataproviderOperationModes = IWADHostServicesProvider.EnumObtainDataproviderOperationModes.Standard, Optional ByVal iTopWindowWnd As System.Windows.Forms.IWin32Window = Nothing) As String Implements IWADHostServicesProvider.obtainNewDataproviderNameInteractive
        Return "DP_1"
    End Function

End Class
