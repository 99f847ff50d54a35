' Wraps the BExGeneratedRSBOLAP_BICS_CONSUMER_2 proxy behind IRSBOLAP_BICS_CONSUMER, using the
' same setter pattern that copies the wrapper's inner connection into the proxy.
' BICS_GET_Serialized_Queryview builds a one-row name/value request from a query name and a type.
' It maps its Boolean flags to "X"/"" strings for the remote call and maps them back afterwards.
' Finally it parses the returned bytes into an XmlDocument.
Imports dramevel.bi.et.Communication.RSBOLAP_BICS_CONSUMER
Friend Class RSBOLAP_BICS_CONSUMERrfc
    Implements IRSBOLAP_BICS_CONSUMER

    Private pFUGR As BExGeneratedRSBOLAP_BICS_CONSUMER_2
    Private pConnection As BExSAPConnection

    Public Property SAPConnection() As BExSAPConnection Implements IRSBOLAP_BICS_CONSUMER.SAPConnection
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

    Public Overloads Sub InitPrepare() Implements IRSBOLAP_BICS_CONSUMER.InitPrepare
    End Sub

    Public Overloads Shared Sub Prepare()
    End Sub

    Public Sub New()
        pFUGR = New BExGeneratedRSBOLAP_BICS_CONSUMER_2
    End Sub

    Public Sub BICS_CONS_GET_VIEW_DEFINITION(ByVal iApplySampleVariables As String, ByRef eDefinition As Byte(), ByRef eMaxMessageType As String, ByRef eHasInputVariables As String, ByRef eRequiresVariableInput As String, ByRef etMessage As BICS_PROV_MESSAGETable, ByRef itServiceDescProperties As RSBOLAP_S_NAME_VALUETable, ByRef itStatisticInfo As RSSTA_S_EVENTINPUTTable) Implements IRSBOLAP_BICS_CONSUMER.BICS_CONS_GET_VIEW_DEFINITION
        ' The proxy receives eHasInputVariables before eMaxMessageType, which is the reverse of
        ' this method's own order. Arguments bind by position, so this order decides which caller
        ' variable each proxy output lands in.
        pFUGR.BICS_CONS_GET_VIEW_DEFINITION(iApplySampleVariables, eDefinition, eHasInputVariables, eMaxMessageType, eRequiresVariableInput, etMessage, itServiceDescProperties, itStatisticInfo)
    End Sub

    Public Function BICS_GET_Serialized_Queryview(ByVal iQueryname As String, ByVal iType As String, _
                ByRef eMaxMessageType As String, ByRef etMessage As BICS_PROV_MESSAGETable, _
        Optional ByVal iReplaceMustVariables As Boolean = True, _
        Optional ByRef eHasInputVariables As Boolean = False, _
        Optional ByRef eRequiresVariableInput As Boolean = False) As System.Xml.XmlDocument Implements IRSBOLAP_BICS_CONSUMER.BICS_GET_Serialized_Queryview

        Dim eDefinition() As Byte
        Dim itServiceDescProperties As RSBOLAP_S_NAME_VALUETable
        Dim aServiceDescProperty As RSBOLAP_S_NAME_VALUE
        itServiceDescProperties = New RSBOLAP_S_NAME_VALUETable
        Dim Doc As System.Xml.XmlDocument = New System.Xml.XmlDocument()
        aServiceDescProperty = New RSBOLAP_S_NAME_VALUE
        ' The type goes into NAME and the query name into VALUE. For example, iType "T" and
        ' iQueryname "Q" give the single row NAME=T, VALUE=Q.
        aServiceDescProperty.NAME = iType
        aServiceDescProperty.VALUE = iQueryname
        itServiceDescProperties.Add(aServiceDescProperty)
        Dim iHasInputVariables As String
        Dim iRequiresVariableInput As String

        ' The optional ByRef Booleans also serve as inputs: True becomes "X" and False becomes "".
        ' The proxy may then overwrite these strings.
        iHasInputVariables = IIf(eHasInputVariables, "X", "")
        iRequiresVariableInput = IIf(eRequiresVariableInput, "X", "")

        ' iReplaceMustVariables goes in as the first argument, mapped to "X" or "". The statistics
        ' table is passed as Nothing.
        pFUGR.BICS_CONS_GET_VIEW_DEFINITION(IIf(iReplaceMustVariables, "X", ""), eDefinition, iHasInputVariables, _
                        eMaxMessageType, iRequiresVariableInput, etMessage, itServiceDescProperties, Nothing)
        ' Only the exact string "X" maps back to True. Any other returned value, including "" or a
        ' lowercase "x", yields False.
        eHasInputVariables = iHasInputVariables = "X"
        eRequiresVariableInput = iRequiresVariableInput = "X"

        ' If the definition is Nothing, Doc stays the new empty XmlDocument with no
        ' DocumentElement. A zero-length array returns Nothing instead, so callers have to handle
        ' both results.
        If Not eDefinition Is Nothing Then
            If eDefinition.Length > 0 Then
                Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream(eDefinition)
                ' Load parses the bytes as XML and detects the encoding from the stream. Malformed
                ' content raises an XmlException out of this function.
                Doc.Load(ms)
            Else
                Doc = Nothing
            End If
        End If
        Return Doc
    End Function


End Class
