' Declares two ways to fetch a query view. BICS_CONS_GET_VIEW_DEFINITION returns raw bytes and
' String flags through ByRef outputs, while BICS_GET_Serialized_Queryview returns an XmlDocument
' and Boolean flags.
Imports dramevel.bi.et.Communication.RSBOLAP_BICS_CONSUMER

Public Interface IRSBOLAP_BICS_CONSUMER
    Property SAPConnection() As BExSAPConnection
    Sub InitPrepare()
    Sub BICS_CONS_GET_VIEW_DEFINITION(ByVal iApplySampleVariables As String, ByRef eDefinition As Byte(), ByRef eMaxMessageType As String, ByRef eHasInputVariables As String, ByRef eRequiresVariableInput As String, ByRef etMessage As BICS_PROV_MESSAGETable, ByRef itServiceDescProperties As RSBOLAP_S_NAME_VALUETable, ByRef itStatisticInfo As RSSTA_S_EVENTINPUTTable)
    ''' <summary>
    ''' The optional flags are ByRef, so if they are omitted their results are discarded.
    ''' iReplaceMustVariables defaults to True.
    ''' </summary>
    Function BICS_GET_Serialized_Queryview(ByVal iQueryname As String, ByVal iType As String, ByRef eMaxMessageType As String, ByRef etMessage As BICS_PROV_MESSAGETable, Optional ByVal iReplaceMustVariables As Boolean = True, Optional ByRef eHasInputVariables As Boolean = False, Optional ByRef eRequiresVariableInput As Boolean = False) As System.Xml.XmlDocument
End Interface
