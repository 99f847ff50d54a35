''' <summary>
''' rfc based communication with 3.5 BW - RSWAD
''' lives in communication layer to coordinate with Rfc classes from BEX access bibucks
''' </summary>
Public Class RSWADrfc
    Implements IRSWAD

    ' RSWAD Generated Function Module
    Private pFUGR As New RSWAD.BExGeneratedRSWAD_2

    ''' <summary>
    ''' Holds the wrapper object the caller set. The proxy only ever receives its inner Connection,
    ''' so the getter returns this field, not anything read back from the proxy.
    ''' </summary>
    Private pConnection As BExSAPConnection
    ''' <summary>
    ''' Set this before any forwarding method runs. Every call goes through the one proxy instance,
    ''' and this setter is the only place that gives it a connection.
    ''' </summary>
    Public Property SAPConnection() As BExSAPConnection Implements IRSWAD.SAPConnection
        Get
            Return pConnection
        End Get
        Set(ByVal value As BExSAPConnection)
            pConnection = value
            ' A null wrapper clears the proxy's connection instead of reading
            ' pConnection.Connection, which would throw a NullReferenceException.
            If value Is Nothing Then
                pFUGR.Connection = Nothing
            Else
                ' The inner object is read once, at assignment. If the wrapper later returns a
                ' different Connection, the proxy keeps the old one until this property is set
                ' again.
                pFUGR.Connection = pConnection.Connection
            End If
        End Set
    End Property

    ''' <summary>
    ''' prepares the rfc, so that no party attempts a "connect"
    ''' prior live the poco plug in registers itself, thereby breaking layer dependencies
    ''' </summary>
    Public Sub InitPrepare() Implements IRSWAD.InitPrepare
        ' Delegates to the shared Prepare, so code that holds only the IRSWAD interface runs the
        ' same step that static callers reach directly.
        Prepare()
    End Sub

    ''' <summary>
    ''' prepares the rfc, so that no party attempts a "connect"
    ''' </summary>
    Public Shared Sub Prepare()
        ' Shared and independent of pConnection and pFUGR, so it can run before any connection
        ' exists. The table is built and cleared locally, and nothing is stored.
        Dim messages As New RSWAD.BICS_PROV_T_MESSAGE
        ' The instance goes out of scope at End Sub. The only effect is whatever constructing and
        ' clearing this type causes.
        messages.Clear()
    End Sub

    'RSWAD_URL_GET
    Public Sub RSWAD_URL_GET( _
ByRef I_ACTION As System.String, _
        ByRef I_OBJTYPE As System.String, _
        ByRef I_TECHNAME As System.String, _
        ByRef I_ADDITIONAL_QUERY_STRING As System.String, _
        ByRef I_SERVICE_35 As System.String, _
        ByRef I_SUFFIX_35 As System.String, _
        ByRef E_URL As System.String, _
        ByRef E_SUBRC As System.Int32, _
        ByRef E_MAX_MESSAGE_TYPE As System.String, _
        ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_URL_GET
        ' The proxy takes the arguments in a different order than this signature. For example,
        ' I_ADDITIONAL_QUERY_STRING, fourth here, is passed second, and I_TECHNAME, third here,
        ' goes sixth. When editing, match each argument by meaning, not by position. ByRef lets
        ' the proxy's outputs land in the caller's variables.
        pFUGR.RSWAD_URL_GET(I_ACTION, I_ADDITIONAL_QUERY_STRING, I_OBJTYPE, I_SERVICE_35, I_SUFFIX_35, I_TECHNAME, E_MAX_MESSAGE_TYPE, E_SUBRC, E_URL, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Makes the same remote call as RSWAD_URL_GET, but the caller does not need to supply a
    ''' message table.
    ''' </summary>
    Public Sub RSWAD_URL_GET_CreateET( _
ByRef I_ACTION As System.String, _
        ByRef I_OBJTYPE As System.String, _
        ByRef I_TECHNAME As System.String, _
        ByRef I_ADDITIONAL_QUERY_STRING As System.String, _
        ByRef I_SERVICE_35 As System.String, _
        ByRef I_SUFFIX_35 As System.String, _
        ByRef E_URL As System.String, _
        ByRef E_SUBRC As System.Int32, _
        ByRef E_MAX_MESSAGE_TYPE As System.String, _
        ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_URL_GET_CreateET
        ' Replaces whatever the caller passed with a new empty table before the call. The proxy
        ' receives this instance, and the caller gets the same instance back through ByRef. Any
        ' table the caller held before is not touched.
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        pFUGR.RSWAD_URL_GET(I_ACTION, I_ADDITIONAL_QUERY_STRING, I_OBJTYPE, I_SERVICE_35, I_SUFFIX_35, I_TECHNAME, E_MAX_MESSAGE_TYPE, E_SUBRC, E_URL, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Makes no remote call. It only hands back a new message table so the caller has an instance
    ''' to pass to the plain RSWAD_URL_GET.
    ''' </summary>
    Public Sub RSWAD_URL_GET_CreateTables( _
    ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_URL_GET_CreateTables
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
    End Sub

    'RSBEX_TEXTS_GET
    Public Sub RSBEX_TEXTS_GET( _
    ByRef E_AUTH_BEX_NO_CHANGE As System.String, _
            ByRef E_AUTH_BEX_NO_DELETE As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_STRING As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef C_T_R3TEXT As RSWAD.RSZW_X_TEXTTable, _
            ByRef C_T_R3TEXTRESOURCE As RSWAD.RSZW_X_TEXTRESOURCETable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSBEX_TEXTS_GET
        ' Here the argument order matches the signature one to one. The C_ tables go in and come
        ' back through the same references, so the proxy sees the caller's rows.
        pFUGR.RSBEX_TEXTS_GET(E_AUTH_BEX_NO_CHANGE, E_AUTH_BEX_NO_DELETE, E_MAX_MESSAGE_TYPE, E_STRING, E_SUBRC, C_T_R3TEXT, C_T_R3TEXTRESOURCE, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Variant of RSBEX_TEXTS_GET that supplies only the message table.
    ''' </summary>
    Public Sub RSBEX_TEXTS_GET_CreateET( _
    ByRef E_AUTH_BEX_NO_CHANGE As System.String, _
            ByRef E_AUTH_BEX_NO_DELETE As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_STRING As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef C_T_R3TEXT As RSWAD.RSZW_X_TEXTTable, _
            ByRef C_T_R3TEXTRESOURCE As RSWAD.RSZW_X_TEXTRESOURCETable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSBEX_TEXTS_GET_CreateET
        ' Only E_T_MESSAGE is recreated. C_T_R3TEXT and C_T_R3TEXTRESOURCE are passed on exactly
        ' as the caller gave them, together with any rows they hold.
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        pFUGR.RSBEX_TEXTS_GET(E_AUTH_BEX_NO_CHANGE, E_AUTH_BEX_NO_DELETE, E_MAX_MESSAGE_TYPE, E_STRING, E_SUBRC, C_T_R3TEXT, C_T_R3TEXTRESOURCE, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Builds empty instances of all three tables without calling the proxy. This includes the two
    ''' C_ tables that the CreateET variant leaves to the caller.
    ''' </summary>
    Public Sub RSBEX_TEXTS_GET_CreateTables( _
    ByRef C_T_R3TEXT As RSWAD.RSZW_X_TEXTTable, _
            ByRef C_T_R3TEXTRESOURCE As RSWAD.RSZW_X_TEXTRESOURCETable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSBEX_TEXTS_GET_CreateTables
        ' Assigning through ByRef replaces the caller's references. Rows in any tables passed in
        ' are not copied into the new ones.
        C_T_R3TEXT = New RSWAD.RSZW_X_TEXTTable
        C_T_R3TEXTRESOURCE = New RSWAD.RSZW_X_TEXTRESOURCETable
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
    End Sub

    'RSBEX_TEXTS_SET
    Public Sub RSBEX_TEXTS_SET( _
    ByRef I_STRING As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_STRING As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef C_T_R3TEXT As RSWAD.RSZW_X_TEXTTable, _
            ByRef C_T_R3TEXTRESOURCE As RSWAD.RSZW_X_TEXTRESOURCETable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSBEX_TEXTS_SET
        ' I_STRING is passed first and the rest follow in signature order. The two C_ tables carry
        ' the caller's text rows into the call and receive whatever the proxy writes back.
        pFUGR.RSBEX_TEXTS_SET(I_STRING, E_MAX_MESSAGE_TYPE, E_STRING, E_SUBRC, C_T_R3TEXT, C_T_R3TEXTRESOURCE, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Like RSBEX_TEXTS_SET, but with a fresh message table.
    ''' </summary>
    Public Sub RSBEX_TEXTS_SET_CreateET( _
    ByRef I_STRING As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_STRING As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef C_T_R3TEXT As RSWAD.RSZW_X_TEXTTable, _
            ByRef C_T_R3TEXTRESOURCE As RSWAD.RSZW_X_TEXTRESOURCETable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSBEX_TEXTS_SET_CreateET
        ' As in the GET variant, the text tables are not replaced here. To get empty ones, call
        ' RSBEX_TEXTS_SET_CreateTables first and then fill them.
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        pFUGR.RSBEX_TEXTS_SET(I_STRING, E_MAX_MESSAGE_TYPE, E_STRING, E_SUBRC, C_T_R3TEXT, C_T_R3TEXTRESOURCE, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Creates the same table set as RSBEX_TEXTS_GET_CreateTables. The two are independent, and
    ''' neither touches the connection.
    ''' </summary>
    Public Sub RSBEX_TEXTS_SET_CreateTables( _
    ByRef C_T_R3TEXT As RSWAD.RSZW_X_TEXTTable, _
            ByRef C_T_R3TEXTRESOURCE As RSWAD.RSZW_X_TEXTRESOURCETable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSBEX_TEXTS_SET_CreateTables
        C_T_R3TEXT = New RSWAD.RSZW_X_TEXTTable
        C_T_R3TEXTRESOURCE = New RSWAD.RSZW_X_TEXTRESOURCETable
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
    End Sub

    'RSWAD_MIME_DOWNLOAD
    Public Sub RSWAD_MIME_DOWNLOAD( _
    ByRef I_CHECK_AUTHORITY As System.String, _
            ByRef I_FE_ROOT As System.String, _
            ByRef I_MIME_ROOT As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_T_DATA As RSWAD.RSZW_T_BLOBDATA, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE, _
            ByRef E_T_MIME As RSWAD.RSZWMD_TX_MIME) Implements IRSWAD.RSWAD_MIME_DOWNLOAD
        ' Argument order matches the signature. E_T_DATA, E_T_MESSAGE and E_T_MIME are passed by
        ' reference, so after the call the caller holds whatever references the proxy left in
        ' them.
        pFUGR.RSWAD_MIME_DOWNLOAD(I_CHECK_AUTHORITY, I_FE_ROOT, I_MIME_ROOT, E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_DATA, E_T_MESSAGE, E_T_MIME)
    End Sub

    ''' <summary>
    ''' Supplies all three output tables before the call.
    ''' </summary>
    Public Sub RSWAD_MIME_DOWNLOAD_CreateET( _
    ByRef I_CHECK_AUTHORITY As System.String, _
            ByRef I_FE_ROOT As System.String, _
            ByRef I_MIME_ROOT As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_T_DATA As RSWAD.RSZW_T_BLOBDATA, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE, _
            ByRef E_T_MIME As RSWAD.RSZWMD_TX_MIME) Implements IRSWAD.RSWAD_MIME_DOWNLOAD_CreateET
        ' All three table parameters of this call are outputs, so every one is replaced. Contrast
        ' the text calls, where the C_ tables are kept.
        E_T_DATA = New RSWAD.RSZW_T_BLOBDATA
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        E_T_MIME = New RSWAD.RSZWMD_TX_MIME
        pFUGR.RSWAD_MIME_DOWNLOAD(I_CHECK_AUTHORITY, I_FE_ROOT, I_MIME_ROOT, E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_DATA, E_T_MESSAGE, E_T_MIME)
    End Sub

    ''' <summary>
    ''' Produces the same three empty tables as the CreateET variant but makes no remote call.
    ''' </summary>
    Public Sub RSWAD_MIME_DOWNLOAD_CreateTables( _
    ByRef E_T_DATA As RSWAD.RSZW_T_BLOBDATA, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE, _
            ByRef E_T_MIME As RSWAD.RSZWMD_TX_MIME) Implements IRSWAD.RSWAD_MIME_DOWNLOAD_CreateTables
        E_T_DATA = New RSWAD.RSZW_T_BLOBDATA
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        E_T_MIME = New RSWAD.RSZWMD_TX_MIME
    End Sub

    'RSWAD_PF_WEBPUBGETVH
    Public Sub RSWAD_PF_WEBPUBGETVH( _
    ByRef I_CONTEXTXML As System.String, _
            ByRef I_OBJECTXML As System.String, _
            ByRef I_PARAMMETADATA As RSWAD.RSZWMD_X_ITEMPARAM, _
            ByRef I_PARAMXPATH As System.String, _
            ByRef I_REQUEST As System.String, _
            ByRef I_TMPLID As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_MESSAGES As System.String, _
            ByRef E_RESULT As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef I_T_PARAMS As RSWAD.RSWEBPUB_T_PARAMETER, _
            ByRef E_T_CHAVT As RSWAD.RSWEBPUB_T_ATR_F4, _
            ByRef E_T_HTML As RSWAD.RRXW3THTML, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_PF_WEBPUBGETVH
        ' I_T_PARAMS sits between the inputs and outputs in this signature but is passed last to
        ' the proxy, after E_T_MESSAGE. I_PARAMMETADATA is a structured value and is passed by
        ' reference like the strings.
        pFUGR.RSWAD_PF_WEBPUBGETVH(I_CONTEXTXML, I_OBJECTXML, I_PARAMMETADATA, I_PARAMXPATH, I_REQUEST, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_CHAVT, E_T_HTML, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Variant that recreates the three output tables and keeps the caller's parameter table.
    ''' </summary>
    Public Sub RSWAD_PF_WEBPUBGETVH_CreateET( _
    ByRef I_CONTEXTXML As System.String, _
            ByRef I_OBJECTXML As System.String, _
            ByRef I_PARAMMETADATA As RSWAD.RSZWMD_X_ITEMPARAM, _
            ByRef I_PARAMXPATH As System.String, _
            ByRef I_REQUEST As System.String, _
            ByRef I_TMPLID As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_MESSAGES As System.String, _
            ByRef E_RESULT As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef I_T_PARAMS As RSWAD.RSWEBPUB_T_PARAMETER, _
            ByRef E_T_CHAVT As RSWAD.RSWEBPUB_T_ATR_F4, _
            ByRef E_T_HTML As RSWAD.RRXW3THTML, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_PF_WEBPUBGETVH_CreateET
        ' I_T_PARAMS is not among these assignments. It is an input table, so the caller's rows
        ' reach the proxy unchanged.
        E_T_CHAVT = New RSWAD.RSWEBPUB_T_ATR_F4
        E_T_HTML = New RSWAD.RRXW3THTML
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        ' Uses the same argument order as the plain method, with I_T_PARAMS again in last
        ' position.
        pFUGR.RSWAD_PF_WEBPUBGETVH(I_CONTEXTXML, I_OBJECTXML, I_PARAMMETADATA, I_PARAMXPATH, I_REQUEST, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_CHAVT, E_T_HTML, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Unlike the CreateET variant, this one also replaces I_T_PARAMS. That gives the caller an
    ''' empty parameter table to fill before calling RSWAD_PF_WEBPUBGETVH.
    ''' </summary>
    Public Sub RSWAD_PF_WEBPUBGETVH_CreateTables( _
    ByRef I_T_PARAMS As RSWAD.RSWEBPUB_T_PARAMETER, _
            ByRef E_T_CHAVT As RSWAD.RSWEBPUB_T_ATR_F4, _
            ByRef E_T_HTML As RSWAD.RRXW3THTML, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_PF_WEBPUBGETVH_CreateTables
        I_T_PARAMS = New RSWAD.RSWEBPUB_T_PARAMETER
        E_T_CHAVT = New RSWAD.RSWEBPUB_T_ATR_F4
        E_T_HTML = New RSWAD.RRXW3THTML
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
    End Sub

    'RSWAD_STATIC_METADATA_IO
    Public Sub RSWAD_STATIC_METADATA_IO( _
ByRef I_FEDIR_ROOT As System.String, _
            ByRef I_LANGPREF As System.String, _
            ByRef I_MDDATA() As System.Byte, _
            ByRef I_REQUESTSTRING As System.String, _
            ByRef I_TIMESTAMP As System.String, _
            ByRef I_VERSION As System.String, _
            ByRef I_RELEASE As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_MDDATA() As System.Byte, _
            ByRef E_MDDATALEN As System.Int32, _
            ByRef E_MDSTRING As System.String, _
            ByRef E_MDTEXT As System.String, _
            ByRef E_MDXML As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_TIMESTAMP As System.String, _
            ByRef E_VERSION As System.String, _
            ByRef C_T_MDDATA As RSWAD.TBL4096Table, _
            ByRef E_T_FIXVAL As RSWAD.RRXW1_FIXVALTable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE, _
            ByRef E_T_MIME As RSWAD.RSZWMD_TX_MIME, _
            ByRef E_T_RETURN As RSWAD.BAPIRET2Table, _
            ByRef E_T_SMIME_DATA As RSWAD.RRXW3THTML, _
            ByRef E_T_SMIME_ENTRIES As RSWAD.RSZWMD_TX_MIME, _
            ByRef E_T_XMIME_DATA As RSWAD.RSZW_T_BLOBDATA, _
            ByRef E_T_XMIME_ENTRIES As RSWAD.RSZWMD_TX_MIME) Implements IRSWAD.RSWAD_STATIC_METADATA_IO
        ' The widest call here: 7 scalar inputs, 9 scalar outputs and 9 tables. The proxy wants
        ' I_RELEASE fourth, right after I_MDDATA, while it is seventh in this signature. Every
        ' other argument keeps its relative order. I_MDDATA and E_MDDATA are byte arrays passed by
        ' reference, so the proxy may replace the caller's array variables.
        pFUGR.RSWAD_STATIC_METADATA_IO(I_FEDIR_ROOT, I_LANGPREF, I_MDDATA, I_RELEASE, I_REQUESTSTRING, I_TIMESTAMP, I_VERSION, E_MAX_MESSAGE_TYPE, E_MDDATA, E_MDDATALEN, E_MDSTRING, E_MDTEXT, E_MDXML, E_SUBRC, E_TIMESTAMP, E_VERSION, C_T_MDDATA, E_T_FIXVAL, E_T_MESSAGE, E_T_MIME, E_T_RETURN, E_T_SMIME_DATA, E_T_SMIME_ENTRIES, E_T_XMIME_DATA, E_T_XMIME_ENTRIES)
    End Sub

    ''' <summary>
    ''' Prepares eight of the nine tables before the call; C_T_MDDATA is the exception.
    ''' </summary>
    Public Sub RSWAD_STATIC_METADATA_IO_CreateET( _
ByRef I_FEDIR_ROOT As System.String, _
            ByRef I_LANGPREF As System.String, _
            ByRef I_MDDATA() As System.Byte, _
            ByRef I_REQUESTSTRING As System.String, _
            ByRef I_TIMESTAMP As System.String, _
            ByRef I_VERSION As System.String, _
            ByRef I_RELEASE As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_MDDATA() As System.Byte, _
            ByRef E_MDDATALEN As System.Int32, _
            ByRef E_MDSTRING As System.String, _
            ByRef E_MDTEXT As System.String, _
            ByRef E_MDXML As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_TIMESTAMP As System.String, _
            ByRef E_VERSION As System.String, _
            ByRef C_T_MDDATA As RSWAD.TBL4096Table, _
            ByRef E_T_FIXVAL As RSWAD.RRXW1_FIXVALTable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE, _
            ByRef E_T_MIME As RSWAD.RSZWMD_TX_MIME, _
            ByRef E_T_RETURN As RSWAD.BAPIRET2Table, _
            ByRef E_T_SMIME_DATA As RSWAD.RRXW3THTML, _
            ByRef E_T_SMIME_ENTRIES As RSWAD.RSZWMD_TX_MIME, _
            ByRef E_T_XMIME_DATA As RSWAD.RSZW_T_BLOBDATA, _
            ByRef E_T_XMIME_ENTRIES As RSWAD.RSZWMD_TX_MIME) Implements IRSWAD.RSWAD_STATIC_METADATA_IO_CreateET
        ' C_T_MDDATA is not recreated, so whatever the caller put in it goes into the call. The
        ' eight E_ tables are all replaced.
        E_T_FIXVAL = New RSWAD.RRXW1_FIXVALTable
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        E_T_MIME = New RSWAD.RSZWMD_TX_MIME
        E_T_RETURN = New RSWAD.BAPIRET2Table
        E_T_SMIME_DATA = New RSWAD.RRXW3THTML
        E_T_SMIME_ENTRIES = New RSWAD.RSZWMD_TX_MIME
        E_T_XMIME_DATA = New RSWAD.RSZW_T_BLOBDATA
        E_T_XMIME_ENTRIES = New RSWAD.RSZWMD_TX_MIME
        ' Passes I_RELEASE in fourth position, the same as the plain method.
        pFUGR.RSWAD_STATIC_METADATA_IO(I_FEDIR_ROOT, I_LANGPREF, I_MDDATA, I_RELEASE, I_REQUESTSTRING, I_TIMESTAMP, I_VERSION, E_MAX_MESSAGE_TYPE, E_MDDATA, E_MDDATALEN, E_MDSTRING, E_MDTEXT, E_MDXML, E_SUBRC, E_TIMESTAMP, E_VERSION, C_T_MDDATA, E_T_FIXVAL, E_T_MESSAGE, E_T_MIME, E_T_RETURN, E_T_SMIME_DATA, E_T_SMIME_ENTRIES, E_T_XMIME_DATA, E_T_XMIME_ENTRIES)
    End Sub

    ''' <summary>
    ''' Covers all nine tables, C_T_MDDATA included, with no remote call. The byte arrays and
    ''' strings are not touched here.
    ''' </summary>
    Public Sub RSWAD_STATIC_METADATA_IO_CreateTables( _
    ByRef C_T_MDDATA As RSWAD.TBL4096Table, _
            ByRef E_T_FIXVAL As RSWAD.RRXW1_FIXVALTable, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE, _
            ByRef E_T_MIME As RSWAD.RSZWMD_TX_MIME, _
            ByRef E_T_RETURN As RSWAD.BAPIRET2Table, _
            ByRef E_T_SMIME_DATA As RSWAD.RRXW3THTML, _
            ByRef E_T_SMIME_ENTRIES As RSWAD.RSZWMD_TX_MIME, _
            ByRef E_T_XMIME_DATA As RSWAD.RSZW_T_BLOBDATA, _
            ByRef E_T_XMIME_ENTRIES As RSWAD.RSZWMD_TX_MIME) Implements IRSWAD.RSWAD_STATIC_METADATA_IO_CreateTables
        ' Each RSZWMD_TX_MIME parameter gets its own instance. E_T_MIME, E_T_SMIME_ENTRIES and
        ' E_T_XMIME_ENTRIES therefore start as separate tables even though they share a type.
        C_T_MDDATA = New RSWAD.TBL4096Table
        E_T_FIXVAL = New RSWAD.RRXW1_FIXVALTable
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        E_T_MIME = New RSWAD.RSZWMD_TX_MIME
        E_T_RETURN = New RSWAD.BAPIRET2Table
        E_T_SMIME_DATA = New RSWAD.RRXW3THTML
        E_T_SMIME_ENTRIES = New RSWAD.RSZWMD_TX_MIME
        E_T_XMIME_DATA = New RSWAD.RSZW_T_BLOBDATA
        E_T_XMIME_ENTRIES = New RSWAD.RSZWMD_TX_MIME
    End Sub

    'RSWAD_TRANSFORM_DATA_GET
    Public Sub RSWAD_TRANSFORM_DATA_GET( _
    ByRef I_COMPLETED As System.String, _
            ByRef I_TRANSFORMNAME As System.String, _
            ByRef I_TRANSFORMTYPE As System.String, _
            ByRef E_DATA0 As System.String, _
            ByRef E_DATA1 As System.String, _
            ByRef E_DATA2 As System.String, _
            ByRef E_DATA3 As System.String, _
            ByRef E_DATA4 As System.String, _
            ByRef E_DATA5 As System.String, _
            ByRef E_DATA6 As System.String, _
            ByRef E_DATA7 As System.String, _
            ByRef E_DATA8 As System.String, _
            ByRef E_DATA9 As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_PATTERN As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_TRANSFORM_DATA_GET
        ' Arguments pass in signature order. The ten string outputs E_DATA0 to E_DATA9, plus
        ' E_PATTERN, are each written back through ByRef.
        pFUGR.RSWAD_TRANSFORM_DATA_GET(I_COMPLETED, I_TRANSFORMNAME, I_TRANSFORMTYPE, E_DATA0, E_DATA1, E_DATA2, E_DATA3, E_DATA4, E_DATA5, E_DATA6, E_DATA7, E_DATA8, E_DATA9, E_MAX_MESSAGE_TYPE, E_PATTERN, E_SUBRC, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Same call, with E_T_MESSAGE supplied by this method.
    ''' </summary>
    Public Sub RSWAD_TRANSFORM_DATA_GET_CreateET( _
    ByRef I_COMPLETED As System.String, _
            ByRef I_TRANSFORMNAME As System.String, _
            ByRef I_TRANSFORMTYPE As System.String, _
            ByRef E_DATA0 As System.String, _
            ByRef E_DATA1 As System.String, _
            ByRef E_DATA2 As System.String, _
            ByRef E_DATA3 As System.String, _
            ByRef E_DATA4 As System.String, _
            ByRef E_DATA5 As System.String, _
            ByRef E_DATA6 As System.String, _
            ByRef E_DATA7 As System.String, _
            ByRef E_DATA8 As System.String, _
            ByRef E_DATA9 As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_PATTERN As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_TRANSFORM_DATA_GET_CreateET
        ' The message table is the only table parameter here, so this is the only preparation the
        ' call gets.
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        pFUGR.RSWAD_TRANSFORM_DATA_GET(I_COMPLETED, I_TRANSFORMNAME, I_TRANSFORMTYPE, E_DATA0, E_DATA1, E_DATA2, E_DATA3, E_DATA4, E_DATA5, E_DATA6, E_DATA7, E_DATA8, E_DATA9, E_MAX_MESSAGE_TYPE, E_PATTERN, E_SUBRC, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Returns just a new message table; nothing else in this call is a table.
    ''' </summary>
    Public Sub RSWAD_TRANSFORM_DATA_GET_CreateTables( _
    ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_TRANSFORM_DATA_GET_CreateTables
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
    End Sub

    'RSWAD_WEBPUB_CALL_SERVICE
    Public Sub RSWAD_WEBPUB_CALL_SERVICE( _
    ByRef I_ACTION As System.String, _
            ByRef I_CONTEXTDESCRIPTION As System.String, _
            ByRef I_CONTEXTFRAGMENT As System.String, _
            ByRef I_NODEFRAGMENT As System.String, _
            ByRef I_TEMPLATE As System.String, _
            ByRef I_TMPLID As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_MESSAGES As System.String, _
            ByRef E_RESULT As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_WEBPUB_CALL_SERVICE
        ' Order matches the signature. E_MESSAGES, a string, and E_T_MESSAGE, a table, are
        ' separate outputs, both passed by reference.
        pFUGR.RSWAD_WEBPUB_CALL_SERVICE(I_ACTION, I_CONTEXTDESCRIPTION, I_CONTEXTFRAGMENT, I_NODEFRAGMENT, I_TEMPLATE, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Like the plain call, with the message table created first.
    ''' </summary>
    Public Sub RSWAD_WEBPUB_CALL_SERVICE_CreateET( _
    ByRef I_ACTION As System.String, _
            ByRef I_CONTEXTDESCRIPTION As System.String, _
            ByRef I_CONTEXTFRAGMENT As System.String, _
            ByRef I_NODEFRAGMENT As System.String, _
            ByRef I_TEMPLATE As System.String, _
            ByRef I_TMPLID As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_MESSAGES As System.String, _
            ByRef E_RESULT As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_WEBPUB_CALL_SERVICE_CreateET
        ' Any message table the caller passed is dropped in favour of this new one.
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        pFUGR.RSWAD_WEBPUB_CALL_SERVICE(I_ACTION, I_CONTEXTDESCRIPTION, I_CONTEXTFRAGMENT, I_NODEFRAGMENT, I_TEMPLATE, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Allocation only; no proxy call and no use of the connection.
    ''' </summary>
    Public Sub RSWAD_WEBPUB_CALL_SERVICE_CreateTables( _
    ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_WEBPUB_CALL_SERVICE_CreateTables
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
    End Sub

    'RSWAD_TEMPLATE_SERVICES
    Public Sub RSWAD_TEMPLATE_SERVICES( _
    ByRef I_ACTION As System.String, _
            ByRef I_EXTENDED_CHECK As System.String, _
            ByRef I_INPUT As System.String, _
            ByRef I_NO_TEXT_SUBST As System.String, _
            ByRef I_TMPLID As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_RESULT As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_URL As System.String, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_TEMPLATE_SERVICES
        ' Argument order matches the signature. E_URL and E_RESULT are both returned through
        ' ByRef.
        pFUGR.RSWAD_TEMPLATE_SERVICES(I_ACTION, I_EXTENDED_CHECK, I_INPUT, I_NO_TEXT_SUBST, I_TMPLID, E_MAX_MESSAGE_TYPE, E_RESULT, E_SUBRC, E_URL, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Same call as RSWAD_TEMPLATE_SERVICES, with a freshly created message table.
    ''' </summary>
    Public Sub RSWAD_TEMPLATE_SERVICES_CreateET( _
    ByRef I_ACTION As System.String, _
            ByRef I_EXTENDED_CHECK As System.String, _
            ByRef I_INPUT As System.String, _
            ByRef I_NO_TEXT_SUBST As System.String, _
            ByRef I_TMPLID As System.String, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef E_RESULT As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_URL As System.String, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_TEMPLATE_SERVICES_CreateET
        ' The proxy is handed this new table instead of whatever the caller passed.
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
        pFUGR.RSWAD_TEMPLATE_SERVICES(I_ACTION, I_EXTENDED_CHECK, I_INPUT, I_NO_TEXT_SUBST, I_TMPLID, E_MAX_MESSAGE_TYPE, E_RESULT, E_SUBRC, E_URL, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Allocation only, like the other single-table CreateTables methods.
    ''' </summary>
    Public Sub RSWAD_TEMPLATE_SERVICES_CreateTables( _
    ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSWAD_TEMPLATE_SERVICES_CreateTables
        E_T_MESSAGE = New RSWAD.BICS_PROV_T_MESSAGE
    End Sub

    'RSBEXTR_CHECK_OBJECTS
    Public Sub RSBEXTR_CHECK_OBJECTS( _
    ByRef I_SIMULATE_WRITE As System.String, _
            ByRef E_PACKAGE_REQUIRED As System.String, _
            ByRef E_REQUESTS_REQUIRED As System.String, _
            ByRef E_SUBRC As System.Int32, _
            ByRef E_MAX_MESSAGE_TYPE As System.String, _
            ByRef C_T_TRANSPORT_OBJECTS As RSWAD.RSBEXTR_T_TLOGO_TRANS, _
            ByRef E_T_MESSAGE As RSWAD.BICS_PROV_T_MESSAGE) Implements IRSWAD.RSBEXTR_CHECK_OBJECTS
        ' The proxy wants E_MAX_MESSAGE_TYPE second, right after I_SIMULATE_WRITE, though it is
        ' fifth here. C_T_TRANSPORT_OBJECTS is passed by reference, so its rows go into the call
        ' and come back in the same variable.
        pFUGR.RSBEXTR_CHECK_OBJECTS(I_SIMULATE_WRITE, E_MAX_MESSAGE_TYPE, E_PACKAGE_REQUIRED, E_REQUESTS_REQUIRED, E_SUBRC, C_T_TRANSPORT_OBJECTS, E_T_MESSAGE)

    End Sub

End Class
