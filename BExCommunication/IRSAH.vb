' Declares the RSAH remote calls, which run on the connection set through SAPConnection. Each call
' comes as a triple: the call itself, a _CreateET form with an identical parameter list, and a
' _CreateTables form that keeps only the table-typed parameters. Every parameter is ByRef,
' including inputs named I_, so an implementation may change any argument the caller passes.
Imports dramevel.bi.et.Communication.RSAH

Public Interface IRSAH
    Property SAPConnection() As BExSAPConnection
    Sub RSAH_LAUNCH_EXCEL(ByRef I_GENUNIID As String, ByRef I_OBJVERS As String, ByRef I_WORKBOOKID As String, ByRef I_T_VAR As RRX_VARTable)
    Sub RSAH_LAUNCH_EXCEL_CreateET(ByRef I_GENUNIID As String, ByRef I_OBJVERS As String, ByRef I_WORKBOOKID As String, ByRef I_T_VAR As RRX_VARTable)
    ''' <summary>
    ''' Only the RRX_VARTable argument of RSAH_LAUNCH_EXCEL is repeated here, and the three string
    ''' inputs are left out.
    ''' </summary>
    Sub RSAH_LAUNCH_EXCEL_CreateTables(ByRef I_T_VAR As RRX_VARTable)
    Sub RSAH_GET_ROUTING_INFO(ByRef E_DECORATE_GWHOST As String, ByRef E_DECORATE_GWSERVICE As String)
    Sub RSAH_GET_ROUTING_INFO_CreateET(ByRef E_DECORATE_GWHOST As String, ByRef E_DECORATE_GWSERVICE As String)
    ''' <summary>
    ''' RSAH_GET_ROUTING_INFO has no table parameter, so its _CreateTables form takes no arguments.
    ''' The string-only groups below follow the same rule.
    ''' </summary>
    Sub RSAH_GET_ROUTING_INFO_CreateTables()
    Sub RSAH_DISPLAY_REPORT_F4(ByRef I_TITLE As String, ByRef E_SUBRC As Integer, ByRef E_T_GENUNIID As W3HTMLTable)
    Sub RSAH_DISPLAY_REPORT_F4_CreateET(ByRef I_TITLE As String, ByRef E_SUBRC As Integer, ByRef E_T_GENUNIID As W3HTMLTable)
    Sub RSAH_DISPLAY_REPORT_F4_CreateTables(ByRef E_T_GENUNIID As W3HTMLTable)
    Sub RSAH_BIW_SERVER(ByRef CLIENT As String, ByRef LANGU As String, ByRef USER As String)
    Sub RSAH_BIW_SERVER_CreateET(ByRef CLIENT As String, ByRef LANGU As String, ByRef USER As String)
    Sub RSAH_BIW_SERVER_CreateTables()
    Sub RSAH_ENSURE_GUI_VISIBLE(ByRef SWITCH As String)
    Sub RSAH_ENSURE_GUI_VISIBLE_CreateET(ByRef SWITCH As String)
    Sub RSAH_ENSURE_GUI_VISIBLE_CreateTables()
    Sub RSAH_LAUNCH_TRANSACTION_SLAVE(ByRef TRANSACTION As String)
    Sub RSAH_LAUNCH_TRANSACTION_SLAVE_CreateET(ByRef TRANSACTION As String)
    Sub RSAH_LAUNCH_TRANSACTION_SLAVE_CreateTables()
    Sub RSAH_LAUNCH_TRANSACTION_MASTER(ByRef TRANSACTION As String)
    Sub RSAH_LAUNCH_TRANSACTION_MASTER_CreateET(ByRef TRANSACTION As String)
    Sub RSAH_LAUNCH_TRANSACTION_MASTER_CreateTables()
    Sub RSAH_BIW_CALL_SERVER(ByRef GWHOST As String, ByRef GWSERV As String, ByRef PROGID As String)
    Sub RSAH_BIW_CALL_SERVER_CreateET(ByRef GWHOST As String, ByRef GWSERV As String, ByRef PROGID As String)
    Sub RSAH_BIW_CALL_SERVER_CreateTables()
End Interface
