' Adapts the IRSAH interface onto a BExGeneratedRSAH proxy that is created in the constructor.
' Each interface method forwards its arguments to the proxy method with the same base name, and
' the proxy's ByRef writes go straight back into the caller's variables. This class gives the
' proxy a connection only in the SAPConnection setter. Each operation comes in three forms: the
' plain and CreateET forms forward to the proxy, and the CreateTables form at most allocates the
' table parameters.
Imports dramevel.bi.et.Communication.RSAH
Friend Class RSAHrfc
    Implements IRSAH
    ''' <summary>
    ''' The proxy that performs the remote calls. It is created once in New and never replaced, so
    ''' the connection setter can always dereference it.
    ''' </summary>
    Private pFUGR As BExGeneratedRSAH
    ''' <summary>
    ''' Holds the wrapper last assigned through SAPConnection, which may be Nothing.
    ''' </summary>
    Private pConnection As BExSAPConnection


    Public Property SAPConnection() As BExSAPConnection Implements IRSAH.SAPConnection
        Get
            Return pConnection
        End Get
        Set(ByVal Value As BExSAPConnection)
            ' The wrapper is stored first, so the getter returns exactly what was set, including
            ' Nothing.
            pConnection = Value
            ' Nothing clears the proxy's connection as well, which keeps the wrapper and the proxy
            ' in step. Without this branch, reading pConnection.Connection would raise a
            ' NullReferenceException.
            If Value Is Nothing Then
                pFUGR.Connection = Nothing
            Else
                ' The proxy is given the connection held inside the wrapper, not the wrapper
                ' itself.
                pFUGR.Connection = pConnection.Connection
            End If
        End Set
    End Property

    Public Sub New()
        pFUGR = New BExGeneratedRSAH
    End Sub

    Public Overloads Sub InitPrepare()
        Dim rspars_tab_wa As RRX_VARTable = New RRX_VARTable
        rspars_tab_wa.Clear()
    End Sub

    Public Overloads Shared Sub Prepare()
        Dim rspars_tab_wa As RRX_VARTable = New RRX_VARTable
        rspars_tab_wa.Clear()
    End Sub

    Public Overloads Sub RSAH_LAUNCH_EXCEL(ByRef I_GENUNIID As String, ByRef I_OBJVERS As String, ByRef I_WORKBOOKID As String, ByRef I_T_VAR As RRX_VARTable) Implements IRSAH.RSAH_LAUNCH_EXCEL
        ' The constant "X" is supplied in the second position as a flag the interface does not
        ' expose, so callers cannot switch it off. I_T_VAR is passed ByRef and may come back
        ' replaced.
        pFUGR.RSAH_LAUNCH_EXCEL(I_GENUNIID, "X", I_OBJVERS, I_WORKBOOKID, I_T_VAR)
    End Sub

    Public Overloads Sub RSAH_LAUNCH_EXCEL_CreateET(ByRef I_GENUNIID As String, ByRef I_OBJVERS As String, ByRef I_WORKBOOKID As String, ByRef I_T_VAR As RRX_VARTable) Implements IRSAH.RSAH_LAUNCH_EXCEL_CreateET
        ' Forwards exactly as RSAH_LAUNCH_EXCEL does and allocates no table. Callers that want a
        ' fresh I_T_VAR call RSAH_LAUNCH_EXCEL_CreateTables first.
        pFUGR.RSAH_LAUNCH_EXCEL(I_GENUNIID, "X", I_OBJVERS, I_WORKBOOKID, I_T_VAR)
    End Sub

    Public Overloads Sub RSAH_LAUNCH_EXCEL_CreateTables(ByRef I_T_VAR As RRX_VARTable) Implements IRSAH.RSAH_LAUNCH_EXCEL_CreateTables
        ' Because the parameter is ByRef, the caller's variable now points to a new empty table.
        ' The table it pointed to before is not cleared; that variable simply stops referencing
        ' it.
        I_T_VAR = New RRX_VARTable
    End Sub

    Public Overloads Sub RSAH_GET_ROUTING_INFO(ByRef E_DECORATE_GWHOST As String, ByRef E_DECORATE_GWSERVICE As String) Implements IRSAH.RSAH_GET_ROUTING_INFO
        ' Both arguments go over ByRef in the same order, so whatever the proxy writes lands in
        ' the caller's variables.
        pFUGR.RSAH_GET_ROUTING_INFO(E_DECORATE_GWHOST, E_DECORATE_GWSERVICE)
    End Sub

    Public Overloads Sub RSAH_GET_ROUTING_INFO_CreateET(ByRef E_DECORATE_GWHOST As String, ByRef E_DECORATE_GWSERVICE As String) Implements IRSAH.RSAH_GET_ROUTING_INFO_CreateET
        pFUGR.RSAH_GET_ROUTING_INFO(E_DECORATE_GWHOST, E_DECORATE_GWSERVICE)
    End Sub

    Public Overloads Sub RSAH_GET_ROUTING_INFO_CreateTables() Implements IRSAH.RSAH_GET_ROUTING_INFO_CreateTables
    End Sub

    Public Overloads Sub RSAH_DISPLAY_REPORT_F4(ByRef I_TITLE As String, ByRef E_SUBRC As Integer, ByRef E_T_GENUNIID As W3HTMLTable) Implements IRSAH.RSAH_DISPLAY_REPORT_F4
        ' E_SUBRC carries the proxy's return code back. The table is handed over exactly as the
        ' caller supplied it, and that may be Nothing.
        pFUGR.RSAH_DISPLAY_REPORT_F4(I_TITLE, E_SUBRC, E_T_GENUNIID)
    End Sub

    Public Overloads Sub RSAH_DISPLAY_REPORT_F4_CreateET(ByRef I_TITLE As String, ByRef E_SUBRC As Integer, ByRef E_T_GENUNIID As W3HTMLTable) Implements IRSAH.RSAH_DISPLAY_REPORT_F4_CreateET
        ' Unlike the plain RSAH_DISPLAY_REPORT_F4, this form allocates a fresh table before the
        ' call. The proxy therefore never receives the caller's previous table or Nothing.
        E_T_GENUNIID = New W3HTMLTable
        pFUGR.RSAH_DISPLAY_REPORT_F4(I_TITLE, E_SUBRC, E_T_GENUNIID)
    End Sub

    Public Overloads Sub RSAH_DISPLAY_REPORT_F4_CreateTables(ByRef E_T_GENUNIID As W3HTMLTable) Implements IRSAH.RSAH_DISPLAY_REPORT_F4_CreateTables
        E_T_GENUNIID = New W3HTMLTable
    End Sub

    Public Overloads Sub RSAH_BIW_SERVER(ByRef CLIENT As String, ByRef LANGU As String, ByRef USER As String) Implements IRSAH.RSAH_BIW_SERVER
        pFUGR.RSAH_BIW_SERVER(CLIENT, LANGU, USER)
    End Sub

    Public Overloads Sub RSAH_BIW_SERVER_CreateET(ByRef CLIENT As String, ByRef LANGU As String, ByRef USER As String) Implements IRSAH.RSAH_BIW_SERVER_CreateET
        pFUGR.RSAH_BIW_SERVER(CLIENT, LANGU, USER)
    End Sub

    Public Overloads Sub RSAH_BIW_SERVER_CreateTables() Implements IRSAH.RSAH_BIW_SERVER_CreateTables
    End Sub

    Public Overloads Sub RSAH_ENSURE_GUI_VISIBLE(ByRef SWITCH As String) Implements IRSAH.RSAH_ENSURE_GUI_VISIBLE
        pFUGR.RSAH_ENSURE_GUI_VISIBLE(SWITCH)
    End Sub

    Public Overloads Sub RSAH_ENSURE_GUI_VISIBLE_CreateET(ByRef SWITCH As String) Implements IRSAH.RSAH_ENSURE_GUI_VISIBLE_CreateET
        pFUGR.RSAH_ENSURE_GUI_VISIBLE(SWITCH)
    End Sub

    Public Overloads Sub RSAH_ENSURE_GUI_VISIBLE_CreateTables() Implements IRSAH.RSAH_ENSURE_GUI_VISIBLE_CreateTables
    End Sub

    Public Overloads Sub RSAH_LAUNCH_TRANSACTION_SLAVE(ByRef TRANSACTION As String) Implements IRSAH.RSAH_LAUNCH_TRANSACTION_SLAVE
        ' Uses the same one-argument forwarding as the master variant. The two differ only in
        ' which proxy method runs.
        pFUGR.RSAH_LAUNCH_TRANSACTION_SLAVE(TRANSACTION)
    End Sub

    Public Overloads Sub RSAH_LAUNCH_TRANSACTION_SLAVE_CreateET(ByRef TRANSACTION As String) Implements IRSAH.RSAH_LAUNCH_TRANSACTION_SLAVE_CreateET
        pFUGR.RSAH_LAUNCH_TRANSACTION_SLAVE(TRANSACTION)
    End Sub

    Public Overloads Sub RSAH_LAUNCH_TRANSACTION_SLAVE_CreateTables() Implements IRSAH.RSAH_LAUNCH_TRANSACTION_SLAVE_CreateTables
    End Sub

    Public Overloads Sub RSAH_LAUNCH_TRANSACTION_MASTER(ByRef TRANSACTION As String) Implements IRSAH.RSAH_LAUNCH_TRANSACTION_MASTER
        pFUGR.RSAH_LAUNCH_TRANSACTION_MASTER(TRANSACTION)
    End Sub

    Public Overloads Sub RSAH_LAUNCH_TRANSACTION_MASTER_CreateET(ByRef TRANSACTION As String) Implements IRSAH.RSAH_LAUNCH_TRANSACTION_MASTER_CreateET
        pFUGR.RSAH_LAUNCH_TRANSACTION_MASTER(TRANSACTION)
    End Sub

    Public Overloads Sub RSAH_LAUNCH_TRANSACTION_MASTER_CreateTables() Implements IRSAH.RSAH_LAUNCH_TRANSACTION_MASTER_CreateTables
    End Sub

    Public Overloads Sub RSAH_BIW_CALL_SERVER(ByRef GWHOST As String, ByRef GWSERV As String, ByRef PROGID As String) Implements IRSAH.RSAH_BIW_CALL_SERVER
        ' The fixed "X" is inserted between the service and PROGID arguments. Arguments bind by
        ' position, so any change to the proxy's parameter list has to be mirrored here.
        pFUGR.RSAH_BIW_CALL_SERVER(GWHOST, GWSERV, "X", PROGID)
    End Sub

    Public Overloads Sub RSAH_BIW_CALL_SERVER_CreateET(ByRef GWHOST As String, ByRef GWSERV As String, ByRef PROGID As String) Implements IRSAH.RSAH_BIW_CALL_SERVER_CreateET
        pFUGR.RSAH_BIW_CALL_SERVER(GWHOST, GWSERV, "X", PROGID)
    End Sub

    Public Overloads Sub RSAH_BIW_CALL_SERVER_CreateTables() Implements IRSAH.RSAH_BIW_CALL_SERVER_CreateTables
    End Sub
End Class
