Imports BExAnalyzer = dramevel.bi.et.analyzer.api
Imports System.Windows.Forms

''' <summary>
''' Services a host hands to hosted forms so they can fetch data providers without knowing the
''' server connection.
''' </summary>
Public Interface IWADHostServicesProvider
    ''' <summary>
    ''' obtains a dataprovider for a given DP-Node.
    ''' </summary>
    ''' <param name="iNode">The XML-node specifying the dataproider</param>
    ''' <returns>the dataprovider itself of nothing in error case.</returns>
    ''' <remarks>this method should leave the retrieved dataprivider in place.</remarks>
    Function obtainDataprovider(ByVal iNode As System.Xml.XmlElement) As BExAnalyzer.BExDataProvider
    ''' <summary>
    ''' Looks a provider up by name within a document node instead of by its own DP node.
    ''' </summary>
    Function obtainDataprovider(ByVal iDPName As String, ByVal iDocumentNode As System.Xml.XmlNode) As BExAnalyzer.BExDataProvider     ' EXPERIMENTAL

    ''' <summary>
    ''' Checks if a dataprovider can be obtained for a given node - Usually used to check if a corresponding node should be converted to a 
    ''' DDIC structure by obtainDataprovider
    ''' </summary>
    ''' <param name="iNode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function canObtainDataprovider(ByVal iNode As System.Xml.XmlElement) As Boolean

    ''' <summary>
    ''' Interactively obtains the name a new dataprovider
    ''' </summary>
    ''' <param name="iNode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function obtainNewDataproviderNameInteractive(ByVal iNode As System.Xml.XmlElement, Optional ByVal OperationMode As EnumObtainDataproviderOperationModes = EnumObtainDataproviderOperationModes.Standard, Optional ByVal iTopWindowWnd As System.Windows.Forms.IWin32Window = Nothing) As String

    ''' <summary>
    ''' Tells the interactive name lookup whether it may offer every operation or only creating a
    ''' new provider.
    ''' </summary>
    Enum EnumObtainDataproviderOperationModes
        Standard        'All operation mods - even during interactive setup
        CreateOnly      'Used to create new DP - during intaractive setup
    End Enum
End Interface
