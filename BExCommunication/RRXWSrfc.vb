' Routes each IRRXWS function to the method of the same name on one privately owned
' BExGeneratedRRXWS object, pFUGR, which gets its connection only through the SAPConnection
' setter. Each function has three members. The plain form passes the caller's ByRef arguments on
' unchanged. The _CreateET form usually first replaces the export tables with new empty ones and
' then forwards. The _CreateTables form only allocates tables and calls nothing. Because every
' table parameter is ByRef, the tables created here end up in the caller's variables, and whatever
' pFUGR writes into them is returned through the same references.
Option Strict On
Option Explicit On 


''' <summary>
''' All methods share two pieces of state. pFUGR is created by its field initializer and is never
''' reassigned, so it is never Nothing once an instance exists. pConnection is the wrapper kept
''' alongside the inner connection that pFUGR uses. No method copies, checks or clears argument
''' values. Strings, structures and tables reach pFUGR by reference exactly as received, except for
''' the tables that a _CreateET form replaces.
''' </summary>
Public Class RRXWSrfc
    Implements dramevel.bi.et.Communication.IRRXWS
    '// The FUGR object is held internally.
    Private pFUGR As dramevel.bi.et.Communication.RRXWS.BExGeneratedRRXWS = _
                     New dramevel.bi.et.Communication.RRXWS.BExGeneratedRRXWS
    '// We keep the BExSAPConnection object 
    '// to ensure that the underlying SAP
    '// connection object does not get disposed
    '// while this class also exists.
    Private pConnection As BExSAPConnection

    ''' <summary>
    ''' The pFUGR field initializer runs as part of this constructor, so a new instance already has
    ''' its generated object. That object has no connection until SAPConnection is assigned, because
    ''' no other code shown sets pFUGR.Connection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    '// The BExSAPConnection property is used to
    '// assign the connection object to this instance
    Public Property SAPConnection() As BExSAPConnection Implements CommonBase.ICanExecuteRFC.SAPConnection
        Get
            ' Returns the wrapper last passed to the setter. It is Nothing before any assignment
            ' and after Nothing was assigned. pFUGR holds only Value.Connection, the inner object,
            ' and never this wrapper.
            Return pConnection
        End Get
        Set(ByVal Value As BExSAPConnection)
            ' The wrapper is stored before pFUGR is updated, and this happens in both branches.
            ' After the setter returns, the getter and pFUGR refer to the same connection, or both
            ' to none. Assigning a different wrapper drops this instance's reference to the
            ' previous one.
            pConnection = Value
            ' Value is tested before it is dereferenced, so the Nothing case never reaches
            ' Value.Connection, which would throw a NullReferenceException.
            If Value Is Nothing Then
                '// In case we pass "no connection" this instance
                '// is being disposed, so we do not need a connection 
                '// to the SAP system anymore.
                Me.pFUGR.Connection = Nothing
            Else
                '// In case we assign a new connection
                '// we set up this connection
                Me.pFUGR.Connection = Value.Connection
            End If
        End Set
    End Property

    '// This method cleares a target table
    '// to ensure that there are no columns and no entries
    Public Sub InitPrepare() Implements dramevel.bi.et.Communication.IRRXWS.InitPrepare
        ' Builds a new local RRX_VARTable and empties it. The table is stored in no field, is
        ' never returned, and goes out of scope when the method ends, so pFUGR, pConnection and
        ' the caller's tables are untouched. The only effects are those of the table type's
        ' constructor and its Clear method. Prepare below runs the same two steps without needing
        ' an instance.
        Dim dummy1 As dramevel.bi.et.Communication.RRXWS.RRX_VARTable = _
                      New dramevel.bi.et.Communication.RRXWS.RRX_VARTable
        dummy1.Clear()
    End Sub

    '// This ensures that the prepare function can be called
    '// without the need to setup a separate object  
    Public Shared Sub Prepare() 
        ' This is the Shared twin of InitPrepare and can be called as RRXWSrfc.Prepare() before
        ' any instance or connection exists. Being Shared, it cannot reach pFUGR or pConnection
        ' and does not use them.
        Dim dummy2 As dramevel.bi.et.Communication.RRXWS.RRX_VARTable = _
                      New dramevel.bi.et.Communication.RRXWS.RRX_VARTable
        dummy2.Clear()
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_RENDERER_GET_I(ByRef E_T_ATTRIBUTE As dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_FIXVAL As dramevel.bi.et.Communication.RRXWS.RRXW1_FIXVALTable, ByRef E_T_RENDERER As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_RENDERER_GET_I
        '// Call the synchronous BAPI for
        '  BAPI_RRXWS_RENDERER_GET_I to retrieve the renderers for item and object.

        '  Reads all renderers for item from table RRXWS_RENDERER

        Call pFUGR.RRXWS_RENDERER_GET_I(E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_FIXVAL, E_T_RENDERER, E_T_RETURN)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_RENDERER_GET_I_CreateET(ByRef E_T_ATTRIBUTE As dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_FIXVAL As dramevel.bi.et.Communication.RRXWS.RRXW1_FIXVALTable, ByRef E_T_RENDERER As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_RENDERER_GET_I_CreateET
        '// Call the synchronous BAPI for
        '  BAPI_RRXWS_RENDERER_GET_I to retrieve the renderers for item and object.

        '  Reads all renderers for item from table RRXWS_RENDERER

        '// Table types for passing to the static native methods
        E_T_ATTRIBUTE = New dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable
        ' Together with E_T_ATTRIBUTE above, all five ByRef outputs are replaced with new empty
        ' tables. The caller's variables now point to these objects, and tables the caller passed
        ' in are no longer referenced through them.
        E_T_ATTR_DEP = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable
        E_T_FIXVAL = New dramevel.bi.et.Communication.RRXWS.RRXW1_FIXVALTable
        ' E_T_FIXVAL belongs only to this _I function. RRXWS_RENDERER_GET has no fixed-value table
        ' and no return table, only a single BAPIRET2.
        E_T_RENDERER = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable
        E_T_RETURN = New dramevel.bi.et.Communication.RRXWS.BAPIRET2Table


        ' pFUGR takes E_T_ATTR_DEP before E_T_ATTRIBUTE, which reverses this method's parameter
        ' order. Keep the mapping by name when editing, because the position in the signature does
        ' not match the position in the call.
        Call pFUGR.RRXWS_RENDERER_GET_I(E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_FIXVAL, E_T_RENDERER, E_T_RETURN)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_RENDERER_GET_I_CreateTables(ByRef E_T_ATTRIBUTE As dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_FIXVAL As dramevel.bi.et.Communication.RRXWS.RRXW1_FIXVALTable, ByRef E_T_RENDERER As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_RENDERER_GET_I_CreateTables
        '// Table types for passing to the static native methods
        E_T_ATTRIBUTE = New dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable
        ' This is allocation only: the same five tables as the _CreateET form are created, but
        ' pFUGR is not called. A caller can then fill or keep them and later pass them to
        ' RRXWS_RENDERER_GET_I, whose plain form uses whatever tables it receives.
        E_T_ATTR_DEP = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable
        E_T_FIXVAL = New dramevel.bi.et.Communication.RRXWS.RRXW1_FIXVALTable
        E_T_RENDERER = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable
        ' E_T_RETURN is created here as well, so this form leaves the caller with the same five
        ' new objects the _CreateET form would build before its call.
        E_T_RETURN = New dramevel.bi.et.Communication.RRXWS.BAPIRET2Table
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_ITEM_TAG(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_ITEM_TAG
        ' Forwards the caller's arguments unchanged and creates no table, so E_T_HTML reaches
        ' pFUGR exactly as the caller holds it. The callee takes I_ITEM_NAME before I_ITEMID and
        ' I_VIEW_NAME before I_VIEWID. All four are String, so a swap would still compile; match
        ' them by name when editing.
        Call pFUGR.RRXWS_GET_ITEM_TAG(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, C_S_RETURN, E_T_HTML)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_ITEM_TAG_CreateET(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_ITEM_TAG_CreateET
        ' Only E_T_HTML is replaced. C_S_RETURN is a single BAPIRET2 rather than a table and is
        ' passed through as received, so it still carries whatever the caller put in it.
        E_T_HTML = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable
        ' Uses the same name-before-ID argument mapping as RRXWS_GET_ITEM_TAG, with the newly
        ' created table in place of the caller's.
        Call pFUGR.RRXWS_GET_ITEM_TAG(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, C_S_RETURN, E_T_HTML)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_ITEM_TAG_CreateTables(ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_ITEM_TAG_CreateTables
        ' E_T_HTML is the only table this function has, so creating it is the whole allocation.
        ' The string inputs and C_S_RETURN are outside this form's scope.
        E_T_HTML = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEBPUBGETF4(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETERTable, ByRef E_T_CHAVT As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4Table, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEBPUBGETF4
        '// Call the synchronous BAPI for
        'BI_RRXWS_WEBPUBGETF4 to retrieve the F4 help values for a parameter

        Call pFUGR.RRXWS_WEBPUBGETF4(E_SUBRC, E_T_CHAVT, E_T_HTML, I_T_PARAMS)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEBPUBGETF4_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETERTable, ByRef E_T_CHAVT As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4Table, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEBPUBGETF4_CreateET
        '// Call the synchronous BAPI for
        'BI_RRXWS_WEBPUBGETF4 to retrieve the F4 help values for a parameter

        '// Table types for passing to the static native methods
        E_T_CHAVT = New dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4Table
        ' Together with E_T_CHAVT above, both export tables are new. I_T_PARAMS is the input table
        ' and is not created here, so it is forwarded exactly as the caller supplies it;
        ' RRXWS_WEBPUBGETF4_CreateTables is the member that creates one.
        E_T_HTML = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable

        ' The callee order is E_SUBRC, the two export tables, then I_T_PARAMS last. This differs
        ' from this method's signature, where I_T_PARAMS comes second. E_SUBRC is an Integer
        ' passed ByRef, so a value pFUGR writes to it reaches the caller.
        Call pFUGR.RRXWS_WEBPUBGETF4(E_SUBRC, E_T_CHAVT, E_T_HTML, I_T_PARAMS)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEBPUBGETF4_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETERTable, ByRef E_T_CHAVT As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4Table, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEBPUBGETF4_CreateTables
        '// Table types for passing to the static native methods
        I_T_PARAMS = New dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_PARAMETERTable
        ' Unlike the _CreateET form, this one also creates I_T_PARAMS, the input table, just
        ' above. That gives a caller an empty parameter table to fill before calling
        ' RRXWS_WEBPUBGETF4 or its _CreateET form, which both take I_T_PARAMS as received.
        E_T_CHAVT = New dramevel.bi.et.Communication.RRXWS.RSWEBPUB_S_ATR_F4Table
        E_T_HTML = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_ITEM_TAG_I(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef E_T_ITEM As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_ITEM_TAG_I
        ' Uses the same string mapping as RRXWS_GET_ITEM_TAG, with the name ahead of the ID for
        ' both item and view. This variant has no BAPIRET2 parameter at all; E_T_ITEM is its only
        ' output.
        Call pFUGR.RRXWS_GET_ITEM_TAG_I(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, E_T_ITEM)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_ITEM_TAG_I_CreateET(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef E_T_ITEM As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_ITEM_TAG_I_CreateET
        ' The caller's E_T_ITEM is replaced before forwarding, so the caller receives a table
        ' created for this call rather than the one it passed in.
        E_T_ITEM = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable
        ' Argument mapping is identical to the plain RRXWS_GET_ITEM_TAG_I just above.
        Call pFUGR.RRXWS_GET_ITEM_TAG_I(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, E_T_ITEM)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_ITEM_TAG_I_CreateTables(ByRef E_T_ITEM As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_ITEM_TAG_I_CreateTables
        ' This is allocation only and mirrors the single table of the two forwarding forms above.
        ' No strings are touched and pFUGR is not called.
        E_T_ITEM = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEB_PUB_GET_F4_LIST(ByRef E_SUBRC As Integer, ByRef C_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RRXWS_S_F4_LISTTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEB_PUB_GET_F4_LIST
        '// Before sending return values to Workbench tables could be 
        'checked for correct values (TEMPLATE ID and ITEM ID) 

        Call pFUGR.RRXWS_WEB_PUB_GET_F4_LIST(E_SUBRC, C_T_PARAMS)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEB_PUB_GET_F4_LIST_CreateET(ByRef E_SUBRC As Integer, ByRef C_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RRXWS_S_F4_LISTTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEB_PUB_GET_F4_LIST_CreateET
        '// Before sending return values to Workbench tables could be 
        'checked for correct values (TEMPLATE ID and ITEM ID) 

        Call pFUGR.RRXWS_WEB_PUB_GET_F4_LIST(E_SUBRC, C_T_PARAMS)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEB_PUB_GET_F4_LIST_CreateTables(ByRef C_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RRXWS_S_F4_LISTTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEB_PUB_GET_F4_LIST_CreateTables
        '// Before sending return values to Workbench tables could be 
        'checked for correct values (TEMPLATE ID and ITEM ID) 
        C_T_PARAMS = New dramevel.bi.et.Communication.RRXWS.RRXWS_S_F4_LISTTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_ITEM_I(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_ITEM_I
        '// Call the synchronous BAPI for 
        'BAPI_RRXWS_LOAD_ITEM to retrieve the information for 
        'an existing item.

        Call pFUGR.RRXWS_LOAD_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_CUSTOM_ATR, E_T_RENDER_ATR, E_T_RETURN)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_ITEM_I_CreateET(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_ITEM_I_CreateET
        '// Call the synchronous BAPI for 
        'BAPI_RRXWS_LOAD_ITEM to retrieve the information for 
        'an existing item.

        '// Table types for passing to the static native methods
        E_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        ' Together with E_T_CUSTOM_ATR above, the export tables are replaced before the call. The
        ' three ID strings are inputs and are forwarded unchanged.
        E_T_RENDER_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable
        ' E_T_RETURN is created as well, so all three table references the caller holds point to
        ' objects made for this call.
        E_T_RETURN = New dramevel.bi.et.Communication.RRXWS.BAPIRET2Table

        ' Here the callee's argument order matches this method's own, so no remapping is involved.
        Call pFUGR.RRXWS_LOAD_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_CUSTOM_ATR, E_T_RENDER_ATR, E_T_RETURN)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_ITEM_I_CreateTables(ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_ITEM_I_CreateTables
        '// Table types for passing to the static native methods
        E_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        ' Creates the same three tables as the _CreateET form, including E_T_RETURN, without
        ' calling pFUGR.
        E_T_RENDER_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable
        E_T_RETURN = New dramevel.bi.et.Communication.RRXWS.BAPIRET2Table
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_VIEW(ByRef I_DESCRIPTION As String, ByRef I_OVERWRITE As String, ByRef I_VIEWID As String, ByRef I_VIEWIDGLOBAL As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_SUBRC As Integer, ByRef I_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef I_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef I_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef I_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef I_T_DRILL As dramevel.bi.et.Communication.RRXWS.RRX_DRILLTable, ByRef I_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef I_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef I_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef I_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef I_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable, ByRef E_T_MSG As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_VIEW
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_SAVE_VIEW to save a view: Save specifica-
        'tion for a view and connected subobjects (components).


        Call pFUGR.RRXWS_SAVE_VIEW(I_DESCRIPTION, I_OVERWRITE, _
            I_VIEWID, I_VIEWIDGLOBAL, I_WBID, C_S_RETURN, E_SUBRC, _
            E_T_MSG, I_T_ATR, I_T_CEL, I_T_CON, I_T_DIM, _
            I_T_DRILL, I_T_FAC, I_T_HRY_TYPES, I_T_MEM, I_T_PRPTYS, _
            I_T_VAR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_VIEW_CreateET(ByRef I_DESCRIPTION As String, ByRef I_OVERWRITE As String, ByRef I_VIEWID As String, ByRef I_VIEWIDGLOBAL As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_SUBRC As Integer, ByRef I_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef I_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef I_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef I_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef I_T_DRILL As dramevel.bi.et.Communication.RRXWS.RRX_DRILLTable, ByRef I_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef I_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef I_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef I_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef I_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable, ByRef E_T_MSG As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_VIEW_CreateET
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_SAVE_VIEW to save a view: Save specifica-
        'tion for a view and connected subobjects (components).

        '// Table types for passing to the static native methods
        E_T_MSG = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable


        ' Only E_T_MSG is created above. Every I_T_ table is forwarded as received;
        ' RRXWS_SAVE_VIEW_CreateTables is the member that creates them. The callee expects E_T_MSG
        ' right after E_SUBRC and ahead of the ten input tables, whereas this method lists it
        ' last. The five leading strings keep their order.
        Call pFUGR.RRXWS_SAVE_VIEW(I_DESCRIPTION, I_OVERWRITE, _
            I_VIEWID, I_VIEWIDGLOBAL, I_WBID, C_S_RETURN, E_SUBRC, _
            E_T_MSG, I_T_ATR, I_T_CEL, I_T_CON, I_T_DIM, _
            I_T_DRILL, I_T_FAC, I_T_HRY_TYPES, I_T_MEM, I_T_PRPTYS, _
            I_T_VAR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_VIEW_CreateTables(ByRef I_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef I_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef I_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef I_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef I_T_DRILL As dramevel.bi.et.Communication.RRXWS.RRX_DRILLTable, ByRef I_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef I_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef I_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef I_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef I_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable, ByRef E_T_MSG As dramevel.bi.et.Communication.RRXWS.W3HTMLTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_VIEW_CreateTables
        '// Table types for passing to the static native methods
        I_T_ATR = New dramevel.bi.et.Communication.RRXWS.RRX_ATRTable
        ' Together with I_T_ATR above, this creates all ten input tables and the E_T_MSG output.
        ' I_T_DRILL exists only on the save side: RRXWS_LOAD_VIEW has no matching drill table
        ' among its exports.
        I_T_CEL = New dramevel.bi.et.Communication.RRXWS.RRX_CELTable
        I_T_CON = New dramevel.bi.et.Communication.RRXWS.RRX_CONTable
        I_T_DIM = New dramevel.bi.et.Communication.RRXWS.RRX_DIMTable
        I_T_DRILL = New dramevel.bi.et.Communication.RRXWS.RRX_DRILLTable
        I_T_FAC = New dramevel.bi.et.Communication.RRXWS.RRX_FACTable
        I_T_HRY_TYPES = New dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable
        I_T_MEM = New dramevel.bi.et.Communication.RRXWS.RRX_MEMTable
        I_T_PRPTYS = New dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable
        I_T_VAR = New dramevel.bi.et.Communication.RRXWS.RRX_VARTable
        ' E_T_MSG is the only export table of the save. The scalar outputs C_S_RETURN and E_SUBRC
        ' are not part of this allocation and are left to the caller.
        E_T_MSG = New dramevel.bi.et.Communication.RRXWS.W3HTMLTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_ITEM(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef I_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_ITEM
        ' Argument order matches this method's signature. C_S_RETURN is a single BAPIRET2, in
        ' contrast to RRXWS_SAVE_ITEM_I, which reports through a BAPIRET2 table.
        Call pFUGR.RRXWS_SAVE_ITEM(I_ITEMID, I_VIEWID, I_WBID, C_S_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_ITEM_CreateET(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef I_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_ITEM_CreateET
        ' This form creates nothing. The function has no export table, so it forwards exactly like
        ' RRXWS_SAVE_ITEM, and both input tables come from the caller as received.
        Call pFUGR.RRXWS_SAVE_ITEM(I_ITEMID, I_VIEWID, I_WBID, C_S_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_ITEM_CreateTables(ByRef I_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_ITEM_CreateTables
        ' Creates the two input tables so the caller can fill them before calling RRXWS_SAVE_ITEM
        ' or its _CreateET form.
        I_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        I_T_NAMED_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEBPUBGETVH(ByRef I_CONTEXTXML As String, ByRef I_OBJECTXML As String, ByRef I_PARAMMETADATA As dramevel.bi.et.Communication.RRXWS.RSZWMD_X_ITEMPARAM, ByRef I_PARAMXPATH As String, ByRef I_TMPLID As String, ByRef E_MESSAGES As String, ByRef E_RESULT As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_PARAMETER, ByRef E_T_CHAVT As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_ATR_F4, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.RRXW3THTML, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RRXWS.BICS_PROV_T_MESSAGE, ByRef E_MAX_MESSAGE_TYPE As String) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEBPUBGETVH
        ' Thirteen arguments are reordered for the callee. E_MAX_MESSAGE_TYPE moves from last to
        ' directly after I_TMPLID, ahead of E_MESSAGES and E_RESULT, and I_T_PARAMS moves to the
        ' end. Those three outputs and the input strings are all String, so a misplaced one would
        ' still compile; match them by name.
        Call pFUGR.RRXWS_WEBPUBGETVH(I_CONTEXTXML, I_OBJECTXML, I_PARAMMETADATA, I_PARAMXPATH, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_CHAVT, E_T_HTML, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEBPUBGETVH_CreateET(ByRef I_CONTEXTXML As String, ByRef I_OBJECTXML As String, ByRef I_PARAMMETADATA As dramevel.bi.et.Communication.RRXWS.RSZWMD_X_ITEMPARAM, ByRef I_PARAMXPATH As String, ByRef I_TMPLID As String, ByRef E_MESSAGES As String, ByRef E_RESULT As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_PARAMETER, ByRef E_T_CHAVT As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_ATR_F4, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.RRXW3THTML, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RRXWS.BICS_PROV_T_MESSAGE, ByRef E_MAX_MESSAGE_TYPE As String) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEBPUBGETVH_CreateET
        ' The three export tables are created here. I_PARAMMETADATA and I_T_PARAMS are not, so
        ' both reach pFUGR as the caller supplies them. These types carry no Table suffix, but
        ' they are allocated the same way as the others in this class.
        E_T_CHAVT = New dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_ATR_F4
        E_T_HTML = New dramevel.bi.et.Communication.RRXWS.RRXW3THTML
        E_T_MESSAGE = New dramevel.bi.et.Communication.RRXWS.BICS_PROV_T_MESSAGE
        ' Uses the same thirteen-argument mapping as RRXWS_WEBPUBGETVH above.
        Call pFUGR.RRXWS_WEBPUBGETVH(I_CONTEXTXML, I_OBJECTXML, I_PARAMMETADATA, I_PARAMXPATH, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_CHAVT, E_T_HTML, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_WEBPUBGETVH_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_PARAMETER, ByRef E_T_CHAVT As dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_ATR_F4, ByRef E_T_HTML As dramevel.bi.et.Communication.RRXWS.RRXW3THTML, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RRXWS.BICS_PROV_T_MESSAGE) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_WEBPUBGETVH_CreateTables
        ' Creates the input parameter table and the three export tables. I_PARAMMETADATA is not
        ' created here or in the _CreateET form, so it stays the caller's responsibility.
        I_T_PARAMS = New dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_PARAMETER
        E_T_CHAVT = New dramevel.bi.et.Communication.RRXWS.RSWEBPUB_T_ATR_F4
        E_T_HTML = New dramevel.bi.et.Communication.RRXWS.RRXW3THTML
        E_T_MESSAGE = New dramevel.bi.et.Communication.RRXWS.BICS_PROV_T_MESSAGE
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_VIEW(ByRef I_OBJVERS As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef E_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef E_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef E_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef E_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_VIEW
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_LOAD_VIEW to load the meta data for 
        'a view and connected subobjects (components). 


        Call pFUGR.RRXWS_LOAD_VIEW(I_OBJVERS, I_VIEWID, I_WBID, _
            C_S_RETURN, E_T_ATR, E_T_CEL, E_T_CON, E_T_DIM, _
            E_T_FAC, E_T_HRY_TYPES, E_T_MEM, _
            E_T_PRPTYS, E_T_VAR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_VIEW_CreateET(ByRef I_OBJVERS As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef E_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef E_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef E_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef E_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_VIEW_CreateET
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_LOAD_VIEW to load the meta data for 
        'a view and connected subobjects (components). 


        E_T_ATR = New dramevel.bi.et.Communication.RRXWS.RRX_ATRTable
        ' Together with E_T_ATR above, all nine export tables are replaced before the call.
        ' C_S_RETURN and the three input strings, including I_OBJVERS, are forwarded as received.
        E_T_CEL = New dramevel.bi.et.Communication.RRXWS.RRX_CELTable
        E_T_CON = New dramevel.bi.et.Communication.RRXWS.RRX_CONTable
        E_T_DIM = New dramevel.bi.et.Communication.RRXWS.RRX_DIMTable
        E_T_FAC = New dramevel.bi.et.Communication.RRXWS.RRX_FACTable
        E_T_HRY_TYPES = New dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable
        E_T_MEM = New dramevel.bi.et.Communication.RRXWS.RRX_MEMTable
        E_T_PRPTYS = New dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable
        E_T_VAR = New dramevel.bi.et.Communication.RRXWS.RRX_VARTable
        ' Argument order matches this method's signature, so the nine tables reach pFUGR in the
        ' order they are declared.
        Call pFUGR.RRXWS_LOAD_VIEW(I_OBJVERS, I_VIEWID, I_WBID, _
            C_S_RETURN, E_T_ATR, E_T_CEL, E_T_CON, E_T_DIM, _
            E_T_FAC, E_T_HRY_TYPES, E_T_MEM, _
            E_T_PRPTYS, E_T_VAR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_VIEW_CreateTables(ByRef E_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef E_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef E_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef E_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef E_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_VIEW_CreateTables
        '// Table types for passing to the static native methods
        E_T_ATR = New dramevel.bi.et.Communication.RRXWS.RRX_ATRTable
        ' This is the allocation-only counterpart of the _CreateET form, creating the same nine
        ' tables; nothing is sent.
        E_T_CEL = New dramevel.bi.et.Communication.RRXWS.RRX_CELTable
        E_T_CON = New dramevel.bi.et.Communication.RRXWS.RRX_CONTable
        E_T_DIM = New dramevel.bi.et.Communication.RRXWS.RRX_DIMTable
        E_T_FAC = New dramevel.bi.et.Communication.RRXWS.RRX_FACTable
        E_T_HRY_TYPES = New dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable
        E_T_MEM = New dramevel.bi.et.Communication.RRXWS.RRX_MEMTable
        E_T_PRPTYS = New dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable
        E_T_VAR = New dramevel.bi.et.Communication.RRXWS.RRX_VARTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_PUBLISH_OBJECT(ByRef I_EXTMODUL As String, ByRef I_ITSTYPE As String, ByRef I_MODULPOOL As String, ByRef I_SERVICE As String, ByRef I_THEME As String, ByRef E_RETURN As Integer) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_PUBLISH_OBJECT
        ' All five inputs are String, and the result E_RETURN is an Integer rather than a
        ' BAPIRET2. The order is passed on unchanged.
        Call pFUGR.RRXWS_PUBLISH_OBJECT(I_EXTMODUL, I_ITSTYPE, I_MODULPOOL, I_SERVICE, I_THEME, E_RETURN)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_PUBLISH_OBJECT_CreateET(ByRef I_EXTMODUL As String, ByRef I_ITSTYPE As String, ByRef I_MODULPOOL As String, ByRef I_SERVICE As String, ByRef I_THEME As String, ByRef E_RETURN As Integer) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_PUBLISH_OBJECT_CreateET
        ' This function has no tables, so the _CreateET form is identical to RRXWS_PUBLISH_OBJECT,
        ' and RRXWS_PUBLISH_OBJECT_CreateTables below has an empty body.
        Call pFUGR.RRXWS_PUBLISH_OBJECT(I_EXTMODUL, I_ITSTYPE, I_MODULPOOL, I_SERVICE, I_THEME, E_RETURN)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_PUBLISH_OBJECT_CreateTables() Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_PUBLISH_OBJECT_CreateTables

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_RENDERER_INPUT_FLAT(ByRef I_ITEMID As String, ByRef I_PAGENO As String, ByRef E_FORCE_STATEFULL As String, ByRef E_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef E_T_ATTR_DATA_COLUMNS As dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_ATTR_DATA_ROWS As dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_AXIS_ATTRS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_ATTRSTable, ByRef E_T_AXIS_CHARS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_CHARSTable, ByRef E_T_AXIS_DATA_COLUMNS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_ROWS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_SLICER As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_INFO As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_INFOTable, ByRef E_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef E_T_CELL_DATA As dramevel.bi.et.Communication.RRXWS.BAPI6111CDTable, ByRef E_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef E_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_RENDERER_INPUT_FLAT
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_GET_RENDERER_INPUT_FLAT to retrieve the 
        'renderer information for an existing item.  

        '// Before reading ITEM's renderer flaten input one has to call 
        'Remark1 of RRXWSRendererSetSplitScreen with renderer attribut 
        ' 'SPLIT_NBR_OF_COLUMNS' to value '0' in case renderer has no 
        '// columnar layout (e.g. dataentry render have no columns). 

        '// All input data has to be flaten. 
        '// Attribute data are data connected to an hierarchy.


        Call pFUGR.RRXWS_GET_RENDERER_INPUT_FLAT(I_ITEMID, I_PAGENO, E_FORCE_STATEFULL, _
            E_T_ATR, E_T_ATTR_DATA_COLUMNS, E_T_ATTR_DATA_ROWS, _
            E_T_AXIS_ATTRS, E_T_AXIS_CHARS, E_T_AXIS_DATA_COLUMNS, _
            E_T_AXIS_DATA_ROWS, E_T_AXIS_DATA_SLICER, E_T_AXIS_INFO, _
            E_T_CEL, E_T_CELL_DATA, E_T_CON, E_T_CUSTOM_ATR, E_T_DIM, E_T_FAC, _
            E_T_HRY_TYPES, E_T_MEM, _
            E_T_NAMED_ATR, E_T_PRPTYS, E_T_VAR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_RENDERER_INPUT_FLAT_CreateET(ByRef I_ITEMID As String, ByRef I_PAGENO As String, ByRef E_FORCE_STATEFULL As String, ByRef E_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef E_T_ATTR_DATA_COLUMNS As dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_ATTR_DATA_ROWS As dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_AXIS_ATTRS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_ATTRSTable, ByRef E_T_AXIS_CHARS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_CHARSTable, ByRef E_T_AXIS_DATA_COLUMNS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_ROWS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_SLICER As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_INFO As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_INFOTable, ByRef E_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef E_T_CELL_DATA As dramevel.bi.et.Communication.RRXWS.BAPI6111CDTable, ByRef E_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef E_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_RENDERER_INPUT_FLAT_CreateET
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_GET_RENDERER_INPUT_FLAT to retrieve the 
        'renderer information for an existing item.  

        '// Before reading ITEM's renderer flaten input one has to call 
        'Remark1 of RRXWSRendererSetSplitScreen with renderer attribut 
        ' 'SPLIT_NBR_OF_COLUMNS' to value '0' in case renderer has no 
        '// columnar layout (e.g. dataentry render have no columns). 

        '// All input data has to be flaten. 
        '// Attribute data are data connected to an hierarchy.

        '// Table types for passing to the static native methods
        E_T_ATR = New dramevel.bi.et.Communication.RRXWS.RRX_ATRTable
        ' Together with E_T_ATR above, twenty export tables are created before the call. Several
        ' share a type: both ATTR_DATA tables use RRX_ATTR_DATATable, and the columns, rows and
        ' slicer AXIS_DATA tables use RRX_AXIS_DATATable. The compiler cannot tell these apart, so
        ' only their names keep them in the right slots.
        E_T_ATTR_DATA_COLUMNS = New dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable
        E_T_ATTR_DATA_ROWS = New dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable
        E_T_AXIS_ATTRS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_ATTRSTable
        E_T_AXIS_CHARS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_CHARSTable
        ' Each of these three axis-data tables gets its own instance. If one object were reused
        ' for rows, columns and slicer, the three ByRef references would alias, and the callee's
        ' writes to one would appear in the others.
        E_T_AXIS_DATA_COLUMNS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable
        E_T_AXIS_DATA_ROWS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable
        E_T_AXIS_DATA_SLICER = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable
        E_T_AXIS_INFO = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_INFOTable
        E_T_CEL = New dramevel.bi.et.Communication.RRXWS.RRX_CELTable
        E_T_CELL_DATA = New dramevel.bi.et.Communication.RRXWS.BAPI6111CDTable
        E_T_CON = New dramevel.bi.et.Communication.RRXWS.RRX_CONTable
        E_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        E_T_DIM = New dramevel.bi.et.Communication.RRXWS.RRX_DIMTable
        E_T_FAC = New dramevel.bi.et.Communication.RRXWS.RRX_FACTable
        E_T_HRY_TYPES = New dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable
        E_T_MEM = New dramevel.bi.et.Communication.RRXWS.RRX_MEMTable
        E_T_NAMED_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable
        E_T_PRPTYS = New dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable
        E_T_VAR = New dramevel.bi.et.Communication.RRXWS.RRX_VARTable
        ' I_ITEMID and I_PAGENO are the only inputs. E_FORCE_STATEFULL is a String output passed
        ' ByRef and is not reset here, so it keeps the caller's value unless pFUGR writes it. The
        ' argument order matches the signature.
        Call pFUGR.RRXWS_GET_RENDERER_INPUT_FLAT(I_ITEMID, I_PAGENO, E_FORCE_STATEFULL, _
            E_T_ATR, E_T_ATTR_DATA_COLUMNS, E_T_ATTR_DATA_ROWS, _
            E_T_AXIS_ATTRS, E_T_AXIS_CHARS, E_T_AXIS_DATA_COLUMNS, _
            E_T_AXIS_DATA_ROWS, E_T_AXIS_DATA_SLICER, E_T_AXIS_INFO, _
            E_T_CEL, E_T_CELL_DATA, E_T_CON, E_T_CUSTOM_ATR, E_T_DIM, E_T_FAC, _
            E_T_HRY_TYPES, E_T_MEM, _
            E_T_NAMED_ATR, E_T_PRPTYS, E_T_VAR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_GET_RENDERER_INPUT_FLAT_CreateTables(ByRef E_T_ATR As dramevel.bi.et.Communication.RRXWS.RRX_ATRTable, ByRef E_T_ATTR_DATA_COLUMNS As dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_ATTR_DATA_ROWS As dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_AXIS_ATTRS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_ATTRSTable, ByRef E_T_AXIS_CHARS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_CHARSTable, ByRef E_T_AXIS_DATA_COLUMNS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_ROWS As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_SLICER As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_INFO As dramevel.bi.et.Communication.RRXWS.RRX_AXIS_INFOTable, ByRef E_T_CEL As dramevel.bi.et.Communication.RRXWS.RRX_CELTable, ByRef E_T_CELL_DATA As dramevel.bi.et.Communication.RRXWS.BAPI6111CDTable, ByRef E_T_CON As dramevel.bi.et.Communication.RRXWS.RRX_CONTable, ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_DIM As dramevel.bi.et.Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As dramevel.bi.et.Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As dramevel.bi.et.Communication.RRXWS.RRX_MEMTable, ByRef E_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_PRPTYS As dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As dramevel.bi.et.Communication.RRXWS.RRX_VARTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_GET_RENDERER_INPUT_FLAT_CreateTables
        ' This is the allocation-only counterpart and mirrors the _CreateET form table for table:
        ' the same twenty tables with the same shared types, and no call.
        E_T_ATR = New dramevel.bi.et.Communication.RRXWS.RRX_ATRTable
        E_T_ATTR_DATA_COLUMNS = New dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable
        E_T_ATTR_DATA_ROWS = New dramevel.bi.et.Communication.RRXWS.RRX_ATTR_DATATable
        E_T_AXIS_ATTRS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_ATTRSTable
        E_T_AXIS_CHARS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_CHARSTable
        ' As in the _CreateET form, the columns, rows and slicer axis-data tables are separate
        ' objects even though they share one type.
        E_T_AXIS_DATA_COLUMNS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable
        E_T_AXIS_DATA_ROWS = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable
        E_T_AXIS_DATA_SLICER = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_DATATable
        E_T_AXIS_INFO = New dramevel.bi.et.Communication.RRXWS.RRX_AXIS_INFOTable
        E_T_CEL = New dramevel.bi.et.Communication.RRXWS.RRX_CELTable
        E_T_CELL_DATA = New dramevel.bi.et.Communication.RRXWS.BAPI6111CDTable
        E_T_CON = New dramevel.bi.et.Communication.RRXWS.RRX_CONTable
        E_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        E_T_DIM = New dramevel.bi.et.Communication.RRXWS.RRX_DIMTable
        E_T_FAC = New dramevel.bi.et.Communication.RRXWS.RRX_FACTable
        E_T_HRY_TYPES = New dramevel.bi.et.Communication.RRXWS.RRX_HRY_TYPESTable
        E_T_MEM = New dramevel.bi.et.Communication.RRXWS.RRX_MEMTable
        E_T_NAMED_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable
        E_T_PRPTYS = New dramevel.bi.et.Communication.RRXWS.RRX_PROPERTIESTable
        E_T_VAR = New dramevel.bi.et.Communication.RRXWS.RRX_VARTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_MIME_EXPORT(ByRef E_SUBRC As Integer, ByRef I_T_FOLDER As dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable, ByRef E_T_VERSION As dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_MIME_EXPORT
        ' The callee takes E_T_VERSION before I_T_FOLDER, reversing this method's order.
        ' I_T_FOLDER is the input and E_T_VERSION the output table.
        Call pFUGR.RRXWS_MIME_EXPORT(E_SUBRC, E_T_VERSION, I_T_FOLDER)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_MIME_EXPORT_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_FOLDER As dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable, ByRef E_T_VERSION As dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_MIME_EXPORT_CreateET
        ' Only the output version table is created. I_T_FOLDER is forwarded as received;
        ' RRXWS_MIME_EXPORT_CreateTables is the member that creates one.
        E_T_VERSION = New dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable
        Call pFUGR.RRXWS_MIME_EXPORT(E_SUBRC, E_T_VERSION, I_T_FOLDER)
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_MIME_EXPORT_CreateTables(ByRef I_T_FOLDER As dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable, ByRef E_T_VERSION As dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_MIME_EXPORT_CreateTables
        ' Creates both tables, giving the caller an empty folder table to fill before
        ' RRXWS_MIME_EXPORT or its _CreateET form.
        I_T_FOLDER = New dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable
        E_T_VERSION = New dramevel.bi.et.Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_ITEM_I(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef I_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_ITEM_I
        '// Call the synchronous BAPI for 
        'BAPI_RRXWS_SAVE_ITEM to save an existing item.

        Call pFUGR.RRXWS_SAVE_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_ITEM_I_CreateET(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef I_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_ITEM_I_CreateET
        '// Call the synchronous BAPI for 
        'BAPI_RRXWS_SAVE_ITEM to save an existing item.

        '// Table types for passing to the static native methods
        E_T_RETURN = New dramevel.bi.et.Communication.RRXWS.BAPIRET2Table

        ' Only E_T_RETURN is created, above. The callee takes it directly after I_WBID and ahead
        ' of the two input tables, whereas this method lists it last.
        Call pFUGR.RRXWS_SAVE_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_SAVE_ITEM_I_CreateTables(ByRef I_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2Table) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_SAVE_ITEM_I_CreateTables
        '// Table types for passing to the static native methods
        I_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        ' Together with I_T_CUSTOM_ATR above, this creates both input tables and the return table.
        ' This variant reports through a BAPIRET2 table, unlike the single C_S_RETURN of
        ' RRXWS_SAVE_ITEM.
        I_T_NAMED_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable
        E_T_RETURN = New dramevel.bi.et.Communication.RRXWS.BAPIRET2Table
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_RENDERER_GET(ByRef I_PUBLISHER As String, ByRef E_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_ATTRIBUTE As dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_RENDERER As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_RENDERER_GET
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_RENDERER_GET to retrieve the renderers 
        'for item and object.

        '// Reads all renderers from table RRXWS_RENDERER

        Call pFUGR.RRXWS_RENDERER_GET(I_PUBLISHER, E_RETURN, E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_RENDERER)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_RENDERER_GET_CreateET(ByRef I_PUBLISHER As String, ByRef E_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_ATTRIBUTE As dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_RENDERER As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_RENDERER_GET_CreateET
        '// Call the synchronous BAPI for
        'BAPI_RRXWS_RENDERER_GET to retrieve the renderers 
        'for item and object.

        '// Reads all renderers from table RRXWS_RENDERER
        '// Table types for passing to the static native methods
        E_T_ATTRIBUTE = New dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable
        ' Together with E_T_ATTRIBUTE above, the three table outputs are new. E_RETURN is a single
        ' BAPIRET2 and is passed through as received.
        E_T_ATTR_DEP = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable
        E_T_RENDERER = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable

        ' As in RRXWS_RENDERER_GET_I, the callee takes E_T_ATTR_DEP before E_T_ATTRIBUTE. E_RETURN
        ' sits second, right after I_PUBLISHER.
        Call pFUGR.RRXWS_RENDERER_GET(I_PUBLISHER, E_RETURN, E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_RENDERER)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_RENDERER_GET_CreateTables(ByRef E_T_ATTRIBUTE As dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_RENDERER As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_RENDERER_GET_CreateTables
        '// Table types for passing to the static native methods
        E_T_ATTRIBUTE = New dramevel.bi.et.Communication.RRXWS.RRXWS_ATTRIBUTETable
        ' This is allocation only. E_RETURN is not a table and is not created.
        E_T_ATTR_DEP = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERER_DEPTable
        E_T_RENDERER = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDERERTable
    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_ITEM(ByRef I_ITEMID As String, ByRef I_OBJVERS As String, ByRef I_PUBLISHER As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_ITEM
        '// Call the synchronous BAPI for 
        'BAPI_RRXWS_LOAD_ITEM to retrieve the information for 
        'an existing item.


        Call pFUGR.RRXWS_LOAD_ITEM(I_ITEMID, I_OBJVERS, I_PUBLISHER, I_VIEWID, I_WBID, C_S_RETURN, E_T_CUSTOM_ATR, E_T_RENDER_ATR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_ITEM_CreateET(ByRef I_ITEMID As String, ByRef I_OBJVERS As String, ByRef I_PUBLISHER As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As dramevel.bi.et.Communication.RRXWS.BAPIRET2, ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_ITEM_CreateET
        '// Call the synchronous BAPI for 
        'BAPI_RRXWS_LOAD_ITEM to retrieve the information for 
        'an existing item.


        E_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        ' Both export tables are new. C_S_RETURN and the five input strings are forwarded
        ' unchanged. Compared with RRXWS_LOAD_ITEM_I, this function adds I_OBJVERS and I_PUBLISHER
        ' and returns a single BAPIRET2 instead of a return table.
        E_T_RENDER_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable

        ' Argument order matches this method's signature.
        Call pFUGR.RRXWS_LOAD_ITEM(I_ITEMID, I_OBJVERS, I_PUBLISHER, I_VIEWID, I_WBID, C_S_RETURN, E_T_CUSTOM_ATR, E_T_RENDER_ATR)

    End Sub

    '// Synchronisation method
    Public Sub RRXWS_LOAD_ITEM_CreateTables(ByRef E_T_CUSTOM_ATR As dramevel.bi.et.Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements dramevel.bi.et.Communication.IRRXWS.RRXWS_LOAD_ITEM_CreateTables
        ' This is the allocation-only counterpart for the two export tables; C_S_RETURN is left to
        ' the caller.
        E_T_CUSTOM_ATR = New dramevel.bi.et.Communication.RRXWS.BAPICONTENTable
        E_T_RENDER_ATR = New dramevel.bi.et.Communication.RRXWS.RRXWS_RENDER_ATRTable
    End Sub


End Class
