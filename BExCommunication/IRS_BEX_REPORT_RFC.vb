Imports System.Xml
Imports dramevel.bi.et.Communication.RS_BEX_REPORT

''' <summary>
''' Contract for loading, saving and converting report designs. Besides eSubrc, status comes back as
''' a highest message type string and a BICS_PROV_T_MESSAGE list.
''' </summary>
Public Interface IRS_BEX_REPORT_RFC

    Property SAPConnection() As BExSAPConnection

    ''' <summary>
    '''   Reportdesign laden
    ''' </summary>
    ''' <param name="iParams">Eingabeparameter (RSER_IPAR_OBJGET)</param>
    ''' <param name="eReportHeader">Reportkopfdaten (RSER_X_HEADER)</param>
    ''' <param name="eReportText">Reporttexte (RSER_X_TEXT)</param>
    ''' <param name="eDataProvXRef">Informationen zum Datenprovider (RSER_X_ERPTXREFTable)</param>
    ''' <param name="eSubrc">Subroutine Return Code</param>
    Sub RS_BEX_REPORT_LOAD_RFC(ByVal iParams As RSER_IPAR_OBJGET, ByRef eReportDesignXML As String, ByRef eReportRuntimeXML As String, ByRef eReportHeader As RSER_X_HEADER, ByRef eReportText As RSER_X_TEXT, ByRef eReportVersion As String, ByRef eErptTexts As RSER_X_ERPTTEXTSTable, ByRef eDataProvXRef As RSER_X_ERPTXREFTable, ByRef eSubrc As Integer, ByRef eParamsOut As RSER_EPAR_OBJGET, ByRef eTMessages As BICS_PROV_T_MESSAGE, ByRef eMaxMsgType As String)


    ''' <summary>
    '''   Reportdesign speichern
    ''' </summary>
    ''' <param name="iReportHeader">Reportkopfdaten</param>
    ''' <param name="iText">Reporttexte</param>
    ''' <param name="eSubrc">Subroutine Return Code</param>
    Sub RS_BEX_REPORT_SAVE_RFC(ByVal iReportDesignXML As String, ByVal iReportRuntimeXML As String, ByVal iReportHeader As RSER_X_HEADER, ByVal iText As RSER_X_TEXT, ByVal iErptTexts As RSER_X_ERPTTEXTSTable, ByVal iInParams As RSER_IPAR_OBJSET, ByVal iReportVersion As String, ByRef eSubrc As Integer, ByRef eMaxMsgType As String, ByRef eTMessages As BICS_PROV_T_MESSAGE, ByRef eDataProvXRef As RSER_X_ERPTXREFTable)
    ''' <summary>
    '''   Umsetzt XML von Runtime nach Bics Format
    ''' </summary>
    ''' <param name="eMaxMessageType">Severenste Meldung zur Subroutine</param>
    ''' <param name="etMessage">Informationen zu Meldungen (BICS_PROV_T_MESSAGE)</param>
    ''' <param name="itServiceDescProperties">Dienstbeschreibung für Vorbelegung (RSER_X_QUERY_NAMETable)</param>
    Sub RS_BEX_REPORT_BICS_XML_GET(ByVal iApplySampleVariables As String, ByRef eDefinition As [Byte](), ByRef eMaxMessageType As String, ByRef eHasInputVariables As String, ByRef eRequiresVariableInput As String, ByRef etMessage As BICS_PROV_T_MESSAGE, ByRef itServiceDescProperties As RSER_X_QUERY_NAMETable)

    ''' <summary>
    ''' This is the only member with a return value; messages and the highest message type come back
    ''' ByRef. iReplaceMustVariables is a ByVal argument placed after two ByRef ones, so positional
    ''' calls must keep that order.
    ''' </summary>
    Function GET_Serialized_Queryview(ByVal iQueryname As String, ByVal iType As String, ByRef eMaxMessageType As String, ByRef etMessage As BICS_PROV_T_MESSAGE, ByVal iReplaceMustVariables As Boolean) As XmlDocument

    ''' <summary>
    ''' A class implementing both this interface and IRZX0 can satisfy both InitPrepare declarations
    ''' with one method through its Implements clause.
    ''' </summary>
    Sub InitPrepare()

End Interface
