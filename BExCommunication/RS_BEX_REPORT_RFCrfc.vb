' Public adapter from IRS_BEX_REPORT_RFC to the BExGeneratedRS_BEX_REPORT_2 proxy, covering report
' loading, report saving and retrieval of a BICS XML definition. The load, save and XML calls
' forward their arguments in the proxy's order. GET_Serialized_Queryview builds on the XML call:
' it wraps a query name and type into a one-row request table and parses the returned bytes into
' an XmlDocument. Connections reach the proxy through the SAPConnection setter.
Imports dramevel.bi.et.Communication.RS_BEX_REPORT
Public Class RS_BEX_REPORT_RFCrfc
    Implements IRS_BEX_REPORT_RFC
    Private pFUGR As BExGeneratedRS_BEX_REPORT_2
    Private pConnection As BExSAPConnection

    Public Overloads Sub InitPrepare() Implements IRS_BEX_REPORT_RFC.InitPrepare
        Prepare()
    End Sub

    Public Overloads Shared Sub Prepare()
        Dim messages As BICS_PROV_T_MESSAGE
        messages = New BICS_PROV_T_MESSAGE
        messages.Clear()
    End Sub

    Public Property SAPConnection() As BExSAPConnection Implements IRS_BEX_REPORT_RFC.SAPConnection
        Get
            Return pConnection
        End Get
        Set(ByVal Value As BExSAPConnection)
            pConnection = Value
            If Value Is Nothing Then
                pFUGR.Connection = Nothing
            Else
                pFUGR.Connection = pConnection.Connection
            End If
        End Set
    End Property

    Public Sub New()
        pFUGR = New BExGeneratedRS_BEX_REPORT_2
    End Sub

    Public Sub RS_BEX_REPORT_LOAD_RFC(ByVal iParamsIn As RSER_IPAR_OBJGET, ByRef eReportDesignXML As String, _
ByRef eReportRuntimeXML As String, ByRef eReportHeader As RSER_X_HEADER, ByRef eReportText As RSER_X_TEXT, ByRef eReportVersion As String, _
ByRef eErptTexts As RSER_X_ERPTTEXTSTable, ByRef eDataProvXRef As RSER_X_ERPTXREFTable, ByRef eSubrc As Integer, ByRef eParamsOut As RSER_EPAR_OBJGET, ByRef eTMessages As BICS_PROV_T_MESSAGE, ByRef eMaxMsgType As String) Implements IRS_BEX_REPORT_RFC.RS_BEX_REPORT_LOAD_RFC
        ' iParamsIn goes by value and all other arguments go ByRef. They are passed by position in
        ' the proxy's order, with eMaxMsgType second, so the proxy fills each caller variable
        ' directly.
        pFUGR.RS_BEX_REPORT_LOAD_RFC(iParamsIn, eMaxMsgType, eReportDesignXML, eReportHeader, eReportRuntimeXML, eReportText, eReportVersion, eParamsOut, eSubrc, eErptTexts, eTMessages, eDataProvXRef)
    End Sub

    Public Sub RS_BEX_REPORT_SAVE_RFC(ByVal iReportDesignXML As String, ByVal iReportRuntimeXML As String, ByVal iReportHeader As RSER_X_HEADER, ByVal iText As RSER_X_TEXT, ByVal iErptTexts As RSER_X_ERPTTEXTSTable, ByVal iParamsIn As RSER_IPAR_OBJSET, ByVal iReportVersion As String, ByRef eSubrc As Integer, ByRef eMaxMsgType As String, ByRef eTMessages As BICS_PROV_T_MESSAGE, ByRef eDataProvXRef As RSER_X_ERPTXREFTable) Implements IRS_BEX_REPORT_RFC.RS_BEX_REPORT_SAVE_RFC
        ' The by-value inputs are interleaved with the outputs in the proxy's order. eSubrc,
        ' eMaxMsgType, eTMessages and eDataProvXRef are the ByRef parameters the proxy can write
        ' back.
        pFUGR.RS_BEX_REPORT_SAVE_RFC(iReportDesignXML, iReportHeader, iReportRuntimeXML, iReportVersion, iParamsIn, iText, eMaxMsgType, eSubrc, eTMessages, iErptTexts, eDataProvXRef)
    End Sub

    Public Sub RS_BEX_REPORT_BICS_XML_GET(ByVal iApplySampleVariables As String, ByRef eDefinition() As Byte, ByRef eMaxMessageType As String, ByRef eHasInputVariables As String, ByRef eRequiresVariableInput As String, ByRef etMessage As BICS_PROV_T_MESSAGE, ByRef itServiceDescProperties As RSER_X_QUERY_NAMETable) Implements IRS_BEX_REPORT_RFC.RS_BEX_REPORT_BICS_XML_GET
        ' In the proxy call, eHasInputVariables comes before eMaxMessageType, which is the reverse
        ' of this method's declaration.
        pFUGR.RS_BEX_REPORT_BICS_XML_GET(iApplySampleVariables, eDefinition, eHasInputVariables, eMaxMessageType, eRequiresVariableInput, etMessage, itServiceDescProperties)
    End Sub

    Public Function GET_Serialized_Queryview(ByVal iQueryname As String, ByVal iType As String, _
                ByRef eMaxMessageType As String, ByRef etMessage As BICS_PROV_T_MESSAGE, _
                ByVal iReplaceMustVariables As Boolean) As System.Xml.XmlDocument Implements IRS_BEX_REPORT_RFC.GET_Serialized_Queryview
        Dim eDefinition() As Byte
        Dim itServiceDescProperties As RSER_X_QUERY_NAMETable
        Dim aServiceDescProperty As RSER_X_QUERY_NAME
        itServiceDescProperties = New RSER_X_QUERY_NAMETable
        aServiceDescProperty = New RSER_X_QUERY_NAME
        Dim Doc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        ' NAME holds the type and VALUE holds the query name, the same layout as the BICS consumer
        ' adapter but with RSER_X_QUERY_NAME rows.
        aServiceDescProperty.NAME = iType
        aServiceDescProperty.VALUE = iQueryname
        itServiceDescProperties.Add(aServiceDescProperty)
        ' The "" literals fill the two ByRef flag slots with temporaries, so anything the proxy
        ' writes there is discarded. Unlike the consumer variant, this function does not report
        ' the input-variable flags.
        pFUGR.RS_BEX_REPORT_BICS_XML_GET(IIf(iReplaceMustVariables, "X", ""), eDefinition, "", _
                        eMaxMessageType, "", etMessage, itServiceDescProperties)
        ' A Nothing definition returns the empty XmlDocument created above, while a zero-length
        ' array returns Nothing.
        If Not eDefinition Is Nothing Then
            If eDefinition.Length > 0 Then
                Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream(eDefinition)
                ' Parsing errors surface from Load as an XmlException and propagate to the caller.
                Doc.Load(ms)
            Else
                Doc = Nothing
            End If
        End If

        Return Doc
    End Function
End Class
