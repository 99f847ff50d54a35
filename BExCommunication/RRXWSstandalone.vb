''' <summary>
''' Wraps one generated remote-function proxy, held in pFUGR, behind the IRRXWS interface so callers
''' work through that interface and not the generated class. Each remote function gets three
''' members: a plain form that forwards the caller's ByRef arguments, a CreateET form that first
''' assigns fresh output tables and then forwards, and a CreateTables form that only allocates
''' tables and makes no call. The connection assigned through SAPConnection is copied into the
''' proxy, so each call uses whichever connection was last assigned there. The proxy is created once
''' in the constructor and reused for every call. Results come back only through the ByRef
''' parameters; every member is a Sub, and no field holds results.
''' </summary>
Public Class RRXWSstandalone
  Implements IRRXWS

  ''' <summary>
  ''' The generated proxy that makes every remote call; it is created once and never replaced, so
  ''' all members share it and its connection.
  ''' </summary>
  Dim pFUGR As Communication.RRXWS.BExGeneratedRRXWS
  ''' <summary>
  ''' The wrapper object last assigned through SAPConnection; kept so the getter returns that same
  ''' object, while the proxy only receives its inner Connection.
  ''' </summary>
  Dim pConnection As BExSAPConnection

  Public Sub New()
    ' Creating the proxy here lets every member call it without a null check; within this class,
    ' its connection is set only by the SAPConnection setter.
    pFUGR = New Communication.RRXWS.BExGeneratedRRXWS
  End Sub

  ''' <summary>
  ''' The setter is the only place in this class where the proxy's connection changes; assigning
  ''' Nothing detaches the proxy from any connection.
  ''' </summary>
  Public Property SAPConnection() As BExSAPConnection Implements IRRXWS.SAPConnection
    Get
      ' Returns the stored wrapper, not the proxy's connection, so this is Nothing until a value
      ' has been assigned.
      Return pConnection
    End Get
    Set(ByVal value As BExSAPConnection)
      ' Stored before the branch so the getter reflects the new value even when it is Nothing.
      pConnection = value
      ' Reading pConnection.Connection on Nothing would throw a NullReferenceException, so the
      ' Nothing case gets its own branch.
      If value Is Nothing Then
        pFUGR.Connection = Nothing

      Else
        ' Only the inner connection as it is at this moment reaches the proxy; this class does not
        ' pass on later changes to that property, so assign SAPConnection again to refresh it.
        pFUGR.Connection = pConnection.Connection
      End If
    End Set
  End Property


  'Table Initializer, standard to Web Reporting
  Public Sub InitPrepare() Implements IRRXWS.InitPrepare
  ' Builds a variable table that exists only inside this method; neither pFUGR nor pConnection is
  ' read or changed here.
  Dim it_VAR As New RRXWS.RRX_VARTable
  it_VAR.Clear()
End Sub

#Region "Function wrapper"

  'RRXWS_RENDERER_GET_I
  Public Sub RRXWS_RENDERER_GET_I(ByRef E_T_ATTRIBUTE As Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_FIXVAL As Communication.RRXWS.RRXW1_FIXVALTable, ByRef E_T_RENDERER As Communication.RRXWS.RRXWS_RENDERERTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_RENDERER_GET_I
    ' Arguments go in the proxy's own order, which puts E_T_ATTR_DEP before E_T_ATTRIBUTE, unlike
    ' this method's list. Arguments match by position, so any edit must follow the proxy's
    ' signature; here the differing types turn a swap into a compile error. All five tables are
    ' ByRef, so whatever the proxy assigns to them is what the caller sees.
    pFUGR.RRXWS_RENDERER_GET_I(E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_FIXVAL, E_T_RENDERER, E_T_RETURN)
  End Sub

  'RRXWS_RENDERER_GET_I_CreateET
  Public Sub RRXWS_RENDERER_GET_I_CreateET(ByRef E_T_ATTRIBUTE As Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_FIXVAL As Communication.RRXWS.RRXW1_FIXVALTable, ByRef E_T_RENDERER As Communication.RRXWS.RRXWS_RENDERERTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_RENDERER_GET_I_CreateET
    ' Fresh tables replace whatever the caller passed, including E_T_RETURN, so rows from an
    ' earlier call are not mixed into this one. Because the parameters are ByRef, the caller's
    ' variables now point at these new instances.
    E_T_ATTRIBUTE = New Communication.RRXWS.RRXWS_ATTRIBUTETable
    E_T_ATTR_DEP = New Communication.RRXWS.RRXWS_RENDERER_DEPTable
    E_T_FIXVAL = New Communication.RRXWS.RRXW1_FIXVALTable
    E_T_RENDERER = New Communication.RRXWS.RRXWS_RENDERERTable
    E_T_RETURN = New Communication.RRXWS.BAPIRET2Table
    pFUGR.RRXWS_RENDERER_GET_I(E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_FIXVAL, E_T_RENDERER, E_T_RETURN)
  End Sub

  'RRXWS_RENDERER_GET_I_CreateTables
  Public Sub RRXWS_RENDERER_GET_I_CreateTables(ByRef E_T_ATTRIBUTE As Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_FIXVAL As Communication.RRXWS.RRXW1_FIXVALTable, ByRef E_T_RENDERER As Communication.RRXWS.RRXWS_RENDERERTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_RENDERER_GET_I_CreateTables
    ' Allocates the same five tables as the CreateET form but makes no remote call, so a caller
    ' can prepare its variables and call the plain form later.
    E_T_ATTRIBUTE = New Communication.RRXWS.RRXWS_ATTRIBUTETable
    E_T_ATTR_DEP = New Communication.RRXWS.RRXWS_RENDERER_DEPTable
    E_T_FIXVAL = New Communication.RRXWS.RRXW1_FIXVALTable
    E_T_RENDERER = New Communication.RRXWS.RRXWS_RENDERERTable
    E_T_RETURN = New Communication.RRXWS.BAPIRET2Table

  End Sub

  'RRXWS_GET_ITEM_TAG
  Public Sub RRXWS_GET_ITEM_TAG(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_HTML As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_GET_ITEM_TAG
    ' The first four strings go as I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, which swaps each
    ' name with its id relative to this method's parameters. All of them are strings, so the
    ' compiler would not catch a mix-up, and any edit must keep the proxy's positional order.
    ' C_S_RETURN is ByRef, so the caller's variable holds whatever the proxy leaves in it.
    pFUGR.RRXWS_GET_ITEM_TAG(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, C_S_RETURN, E_T_HTML)
  End Sub

  'RRXWS_GET_ITEM_TAG_CreateET
  Public Sub RRXWS_GET_ITEM_TAG_CreateET(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_HTML As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_GET_ITEM_TAG_CreateET
    ' Only the HTML table is allocated; C_S_RETURN and the six strings are passed through as
    ' given.
    E_T_HTML = New Communication.RRXWS.W3HTMLTable
    ' Same reordered call as the plain form. For example, calling with I_ITEMID "A" and
    ' I_ITEM_NAME "B" sends "B" in the proxy's first position and "A" in its second.
    pFUGR.RRXWS_GET_ITEM_TAG(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, C_S_RETURN, E_T_HTML)
  End Sub

  'RRXWS_GET_ITEM_TAG_CreateTables
  Public Sub RRXWS_GET_ITEM_TAG_CreateTables(ByRef E_T_HTML As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_GET_ITEM_TAG_CreateTables
    ' Creates only the output table of the item-tag call; no remote call is made.
    E_T_HTML = New Communication.RRXWS.W3HTMLTable

  End Sub

  'RRXWS_WEBPUBGETF4
  Public Sub RRXWS_WEBPUBGETF4(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As Communication.RRXWS.RSWEBPUB_S_PARAMETERTable, ByRef E_T_CHAVT As Communication.RRXWS.RSWEBPUB_S_ATR_F4Table, ByRef E_T_HTML As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_WEBPUBGETF4
    ' The proxy takes E_SUBRC, then the two output tables, then I_T_PARAMS last, while this method
    ' lists I_T_PARAMS second. The table types differ, so a misordering would not compile. E_SUBRC
    ' is an Integer passed ByRef, so the caller's variable holds whatever value the proxy leaves
    ' in it.
    pFUGR.RRXWS_WEBPUBGETF4(E_SUBRC, E_T_CHAVT, E_T_HTML, I_T_PARAMS)
  End Sub

  'RRXWS_WEBPUBGETF4_CreateET
  Public Sub RRXWS_WEBPUBGETF4_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As Communication.RRXWS.RSWEBPUB_S_PARAMETERTable, ByRef E_T_CHAVT As Communication.RRXWS.RSWEBPUB_S_ATR_F4Table, ByRef E_T_HTML As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_WEBPUBGETF4_CreateET
    ' E_T_CHAVT and E_T_HTML are replaced with new tables. I_T_PARAMS is sent as the caller passed
    ' it, so it is filled beforehand, for example starting from a table made by the CreateTables
    ' form.
    E_T_CHAVT = New Communication.RRXWS.RSWEBPUB_S_ATR_F4Table
    E_T_HTML = New Communication.RRXWS.W3HTMLTable
    pFUGR.RRXWS_WEBPUBGETF4(E_SUBRC, E_T_CHAVT, E_T_HTML, I_T_PARAMS)
  End Sub

  'RRXWS_WEBPUBGETF4_CreateTables
  Public Sub RRXWS_WEBPUBGETF4_CreateTables(ByRef I_T_PARAMS As Communication.RRXWS.RSWEBPUB_S_PARAMETERTable, ByRef E_T_CHAVT As Communication.RRXWS.RSWEBPUB_S_ATR_F4Table, ByRef E_T_HTML As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_WEBPUBGETF4_CreateTables
    ' Unlike the CreateET form, this also creates the input parameter table, giving the caller an
    ' empty I_T_PARAMS to fill before calling either forwarding form.
    I_T_PARAMS = New Communication.RRXWS.RSWEBPUB_S_PARAMETERTable
    E_T_CHAVT = New Communication.RRXWS.RSWEBPUB_S_ATR_F4Table
    E_T_HTML = New Communication.RRXWS.W3HTMLTable

  End Sub

  'RRXWS_GET_ITEM_TAG_I
  Public Sub RRXWS_GET_ITEM_TAG_I(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef E_T_ITEM As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_GET_ITEM_TAG_I
    ' Same name and id swap as RRXWS_GET_ITEM_TAG. With six strings in a row, only their position
    ' guards the mapping. The single result table E_T_ITEM is passed ByRef.
    pFUGR.RRXWS_GET_ITEM_TAG_I(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, E_T_ITEM)
  End Sub

  'RRXWS_GET_ITEM_TAG_I_CreateET
  Public Sub RRXWS_GET_ITEM_TAG_I_CreateET(ByRef I_ITEMID As String, ByRef I_ITEM_NAME As String, ByRef I_VIEWID As String, ByRef I_VIEW_NAME As String, ByRef I_WBID_ITEM As String, ByRef I_WBID_VIEW As String, ByRef E_T_ITEM As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_GET_ITEM_TAG_I_CreateET
    ' Gives the proxy a new, empty result table; the six strings are passed untouched.
    E_T_ITEM = New Communication.RRXWS.W3HTMLTable
    pFUGR.RRXWS_GET_ITEM_TAG_I(I_ITEM_NAME, I_ITEMID, I_VIEW_NAME, I_VIEWID, I_WBID_ITEM, I_WBID_VIEW, E_T_ITEM)
  End Sub

  'RRXWS_GET_ITEM_TAG_I_CreateTables
  Public Sub RRXWS_GET_ITEM_TAG_I_CreateTables(ByRef E_T_ITEM As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_GET_ITEM_TAG_I_CreateTables
    ' Only the result table is created; there is no remote call.
    E_T_ITEM = New Communication.RRXWS.W3HTMLTable

  End Sub

  'RRXWS_WEB_PUB_GET_F4_LIST
  Public Sub RRXWS_WEB_PUB_GET_F4_LIST(ByRef E_SUBRC As Integer, ByRef C_T_PARAMS As Communication.RRXWS.RRXWS_S_F4_LISTTable) Implements IRRXWS.RRXWS_WEB_PUB_GET_F4_LIST
    ' The single table is handed over and back through the same ByRef variable. No fresh table is
    ' made, so the caller's rows go to the proxy as they are.
    pFUGR.RRXWS_WEB_PUB_GET_F4_LIST(E_SUBRC, C_T_PARAMS)
  End Sub

  'RRXWS_WEB_PUB_GET_F4_LIST_CreateET
  Public Sub RRXWS_WEB_PUB_GET_F4_LIST_CreateET(ByRef E_SUBRC As Integer, ByRef C_T_PARAMS As Communication.RRXWS.RRXWS_S_F4_LISTTable) Implements IRRXWS.RRXWS_WEB_PUB_GET_F4_LIST_CreateET
    ' Allocates nothing, so this behaves exactly like the plain form, and a table passed as
    ' Nothing reaches the proxy as Nothing. The CreateTables form is the member that supplies an
    ' empty C_T_PARAMS.
    pFUGR.RRXWS_WEB_PUB_GET_F4_LIST(E_SUBRC, C_T_PARAMS)
  End Sub

  'RRXWS_WEB_PUB_GET_F4_LIST_CreateTables
  Public Sub RRXWS_WEB_PUB_GET_F4_LIST_CreateTables(ByRef C_T_PARAMS As Communication.RRXWS.RRXWS_S_F4_LISTTable) Implements IRRXWS.RRXWS_WEB_PUB_GET_F4_LIST_CreateTables
    ' Makes a new, empty C_T_PARAMS with no remote call; the caller fills it before passing it to
    ' either forwarding form.
    C_T_PARAMS = New Communication.RRXWS.RRXWS_S_F4_LISTTable

  End Sub

  'RRXWS_LOAD_ITEM_I
  Public Sub RRXWS_LOAD_ITEM_I(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_LOAD_ITEM_I
    ' Arguments keep this method's own order, so no reordering applies here; the three output
    ' tables come back through their ByRef parameters.
    pFUGR.RRXWS_LOAD_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_CUSTOM_ATR, E_T_RENDER_ATR, E_T_RETURN)
  End Sub

  'RRXWS_LOAD_ITEM_I_CreateET
  Public Sub RRXWS_LOAD_ITEM_I_CreateET(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_LOAD_ITEM_I_CreateET
    ' All three outputs, including the return table, start empty, so nothing left from an earlier
    ' call remains in the caller's variables.
    E_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    E_T_RENDER_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable
    E_T_RETURN = New Communication.RRXWS.BAPIRET2Table
    pFUGR.RRXWS_LOAD_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_CUSTOM_ATR, E_T_RENDER_ATR, E_T_RETURN)
  End Sub

  'RRXWS_LOAD_ITEM_I_CreateTables
  Public Sub RRXWS_LOAD_ITEM_I_CreateTables(ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_LOAD_ITEM_I_CreateTables
    ' Same three tables as the CreateET form, with no call.
    E_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    E_T_RENDER_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable
    E_T_RETURN = New Communication.RRXWS.BAPIRET2Table

  End Sub

  'RRXWS_WEBPUBGETVH
  Public Sub RRXWS_WEBPUBGETVH(ByRef I_CONTEXTXML As String, ByRef I_OBJECTXML As String, ByRef I_PARAMMETADATA As Communication.RRXWS.RSZWMD_X_ITEMPARAM, ByRef I_PARAMXPATH As String, ByRef I_TMPLID As String, ByRef E_MESSAGES As String, ByRef E_RESULT As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As Communication.RRXWS.RSWEBPUB_T_PARAMETER, ByRef E_T_CHAVT As Communication.RRXWS.RSWEBPUB_T_ATR_F4, ByRef E_T_HTML As Communication.RRXWS.RRXW3THTML, ByRef E_T_MESSAGE As Communication.RRXWS.BICS_PROV_T_MESSAGE, ByRef E_MAX_MESSAGE_TYPE As String) Implements IRRXWS.RRXWS_WEBPUBGETVH
    ' The proxy's order moves E_MAX_MESSAGE_TYPE from last to sixth and I_T_PARAMS from ninth to
    ' last. E_MAX_MESSAGE_TYPE, E_MESSAGES and E_RESULT are adjacent strings, and four of the five
    ' leading inputs are strings too, so a slip among them would compile unnoticed.
    pFUGR.RRXWS_WEBPUBGETVH(I_CONTEXTXML, I_OBJECTXML, I_PARAMMETADATA, I_PARAMXPATH, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_CHAVT, E_T_HTML, E_T_MESSAGE, I_T_PARAMS)
  End Sub

  'RRXWS_WEBPUBGETVH_CreateET
  Public Sub RRXWS_WEBPUBGETVH_CreateET(ByRef I_CONTEXTXML As String, ByRef I_OBJECTXML As String, ByRef I_PARAMMETADATA As Communication.RRXWS.RSZWMD_X_ITEMPARAM, ByRef I_PARAMXPATH As String, ByRef I_TMPLID As String, ByRef E_MESSAGES As String, ByRef E_RESULT As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As Communication.RRXWS.RSWEBPUB_T_PARAMETER, ByRef E_T_CHAVT As Communication.RRXWS.RSWEBPUB_T_ATR_F4, ByRef E_T_HTML As Communication.RRXWS.RRXW3THTML, ByRef E_T_MESSAGE As Communication.RRXWS.BICS_PROV_T_MESSAGE, ByRef E_MAX_MESSAGE_TYPE As String) Implements IRRXWS.RRXWS_WEBPUBGETVH_CreateET
    ' Output tables are replaced. I_T_PARAMS and I_PARAMMETADATA go through as the caller set
    ' them.
    E_T_CHAVT = New Communication.RRXWS.RSWEBPUB_T_ATR_F4
    E_T_HTML = New Communication.RRXWS.RRXW3THTML
    ' E_T_MESSAGE is allocated here too, like E_T_CHAVT and E_T_HTML.
    E_T_MESSAGE = New Communication.RRXWS.BICS_PROV_T_MESSAGE
    ' The string and Integer outputs are not reset here; they reach the proxy holding whatever the
    ' caller put in them.
    pFUGR.RRXWS_WEBPUBGETVH(I_CONTEXTXML, I_OBJECTXML, I_PARAMMETADATA, I_PARAMXPATH, I_TMPLID, E_MAX_MESSAGE_TYPE, E_MESSAGES, E_RESULT, E_SUBRC, E_T_CHAVT, E_T_HTML, E_T_MESSAGE, I_T_PARAMS)
  End Sub

  'RRXWS_WEBPUBGETVH_CreateTables
  Public Sub RRXWS_WEBPUBGETVH_CreateTables(ByRef I_T_PARAMS As Communication.RRXWS.RSWEBPUB_T_PARAMETER, ByRef E_T_CHAVT As Communication.RRXWS.RSWEBPUB_T_ATR_F4, ByRef E_T_HTML As Communication.RRXWS.RRXW3THTML, ByRef E_T_MESSAGE As Communication.RRXWS.BICS_PROV_T_MESSAGE) Implements IRRXWS.RRXWS_WEBPUBGETVH_CreateTables
    ' All four tables, including the input I_T_PARAMS, are created empty. The strings,
    ' I_PARAMMETADATA and the message-type output are left to the caller.
    I_T_PARAMS = New Communication.RRXWS.RSWEBPUB_T_PARAMETER
    E_T_CHAVT = New Communication.RRXWS.RSWEBPUB_T_ATR_F4
    E_T_HTML = New Communication.RRXWS.RRXW3THTML
    E_T_MESSAGE = New Communication.RRXWS.BICS_PROV_T_MESSAGE

  End Sub

  'RRXWS_SAVE_VIEW
  Public Sub RRXWS_SAVE_VIEW(ByRef I_DESCRIPTION As String, ByRef I_OVERWRITE As String, ByRef I_VIEWID As String, ByRef I_VIEWIDGLOBAL As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_SUBRC As Integer, ByRef I_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef I_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef I_T_CON As Communication.RRXWS.RRX_CONTable, ByRef I_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef I_T_DRILL As Communication.RRXWS.RRX_DRILLTable, ByRef I_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef I_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef I_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef I_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef I_T_VAR As Communication.RRXWS.RRX_VARTable, ByRef E_T_MSG As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_SAVE_VIEW
    ' Only E_T_MSG moves: it goes right after E_SUBRC, ahead of the ten input tables, which keep
    ' their relative order. Each input table has its own type, so a wrong position among them
    ' fails to compile, but the five leading strings have no such protection.
    pFUGR.RRXWS_SAVE_VIEW(I_DESCRIPTION, I_OVERWRITE, I_VIEWID, I_VIEWIDGLOBAL, I_WBID, C_S_RETURN, E_SUBRC, E_T_MSG, I_T_ATR, I_T_CEL, I_T_CON, I_T_DIM, I_T_DRILL, I_T_FAC, I_T_HRY_TYPES, I_T_MEM, I_T_PRPTYS, I_T_VAR)
  End Sub

  'RRXWS_SAVE_VIEW_CreateET
  Public Sub RRXWS_SAVE_VIEW_CreateET(ByRef I_DESCRIPTION As String, ByRef I_OVERWRITE As String, ByRef I_VIEWID As String, ByRef I_VIEWIDGLOBAL As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_SUBRC As Integer, ByRef I_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef I_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef I_T_CON As Communication.RRXWS.RRX_CONTable, ByRef I_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef I_T_DRILL As Communication.RRXWS.RRX_DRILLTable, ByRef I_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef I_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef I_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef I_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef I_T_VAR As Communication.RRXWS.RRX_VARTable, ByRef E_T_MSG As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_SAVE_VIEW_CreateET
    ' Only E_T_MSG is allocated in this form. The input tables and C_S_RETURN go to the
    ' call as the caller passed them.
    E_T_MSG = New Communication.RRXWS.W3HTMLTable
    pFUGR.RRXWS_SAVE_VIEW(I_DESCRIPTION, I_OVERWRITE, I_VIEWID, I_VIEWIDGLOBAL, I_WBID, C_S_RETURN, E_SUBRC, E_T_MSG, I_T_ATR, I_T_CEL, I_T_CON, I_T_DIM, I_T_DRILL, I_T_FAC, I_T_HRY_TYPES, I_T_MEM, I_T_PRPTYS, I_T_VAR)
  End Sub

  'RRXWS_SAVE_VIEW_CreateTables
  Public Sub RRXWS_SAVE_VIEW_CreateTables(ByRef I_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef I_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef I_T_CON As Communication.RRXWS.RRX_CONTable, ByRef I_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef I_T_DRILL As Communication.RRXWS.RRX_DRILLTable, ByRef I_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef I_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef I_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef I_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef I_T_VAR As Communication.RRXWS.RRX_VARTable, ByRef E_T_MSG As Communication.RRXWS.W3HTMLTable) Implements IRRXWS.RRXWS_SAVE_VIEW_CreateTables
    ' Creates the ten input tables and the message table in one go, with no call. The caller then
    ' fills the inputs, including I_T_DRILL, which has no counterpart among the tables of the load
    ' form.
    I_T_ATR = New Communication.RRXWS.RRX_ATRTable
    I_T_CEL = New Communication.RRXWS.RRX_CELTable
    I_T_CON = New Communication.RRXWS.RRX_CONTable
    I_T_DIM = New Communication.RRXWS.RRX_DIMTable
    I_T_DRILL = New Communication.RRXWS.RRX_DRILLTable
    I_T_FAC = New Communication.RRXWS.RRX_FACTable
    I_T_HRY_TYPES = New Communication.RRXWS.RRX_HRY_TYPESTable
    I_T_MEM = New Communication.RRXWS.RRX_MEMTable
    I_T_PRPTYS = New Communication.RRXWS.RRX_PROPERTIESTable
    I_T_VAR = New Communication.RRXWS.RRX_VARTable
    E_T_MSG = New Communication.RRXWS.W3HTMLTable

  End Sub

  'RRXWS_SAVE_ITEM
  Public Sub RRXWS_SAVE_ITEM(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef I_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements IRRXWS.RRXWS_SAVE_ITEM
    ' Passed straight through in this method's order; C_S_RETURN and the two attribute tables go
    ' to the proxy as the caller supplied them.
    pFUGR.RRXWS_SAVE_ITEM(I_ITEMID, I_VIEWID, I_WBID, C_S_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)
  End Sub

  'RRXWS_SAVE_ITEM_CreateET
  Public Sub RRXWS_SAVE_ITEM_CreateET(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef I_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements IRRXWS.RRXWS_SAVE_ITEM_CreateET
    ' Allocates nothing and so makes the same call as the plain form; the attribute tables come
    ' from the caller or from the CreateTables form.
    pFUGR.RRXWS_SAVE_ITEM(I_ITEMID, I_VIEWID, I_WBID, C_S_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)
  End Sub

  'RRXWS_SAVE_ITEM_CreateTables
  Public Sub RRXWS_SAVE_ITEM_CreateTables(ByRef I_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements IRRXWS.RRXWS_SAVE_ITEM_CreateTables
    ' Only the two input tables are created; C_S_RETURN is left alone.
    I_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    I_T_NAMED_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable

  End Sub

  'RRXWS_LOAD_VIEW
  Public Sub RRXWS_LOAD_VIEW(ByRef I_OBJVERS As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef E_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef E_T_CON As Communication.RRXWS.RRX_CONTable, ByRef E_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef E_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As Communication.RRXWS.RRX_VARTable) Implements IRRXWS.RRXWS_LOAD_VIEW
    ' Arguments follow this method's order, and the nine output tables come back through ByRef.
    pFUGR.RRXWS_LOAD_VIEW(I_OBJVERS, I_VIEWID, I_WBID, C_S_RETURN, E_T_ATR, E_T_CEL, E_T_CON, E_T_DIM, E_T_FAC, E_T_HRY_TYPES, E_T_MEM, E_T_PRPTYS, E_T_VAR)
  End Sub

  'RRXWS_LOAD_VIEW_CreateET
  Public Sub RRXWS_LOAD_VIEW_CreateET(ByRef I_OBJVERS As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef E_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef E_T_CON As Communication.RRXWS.RRX_CONTable, ByRef E_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef E_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As Communication.RRXWS.RRX_VARTable) Implements IRRXWS.RRXWS_LOAD_VIEW_CreateET
    ' All nine output tables start empty; C_S_RETURN and the three input strings are passed
    ' untouched.
    E_T_ATR = New Communication.RRXWS.RRX_ATRTable
    E_T_CEL = New Communication.RRXWS.RRX_CELTable
    E_T_CON = New Communication.RRXWS.RRX_CONTable
    E_T_DIM = New Communication.RRXWS.RRX_DIMTable
    E_T_FAC = New Communication.RRXWS.RRX_FACTable
    E_T_HRY_TYPES = New Communication.RRXWS.RRX_HRY_TYPESTable
    E_T_MEM = New Communication.RRXWS.RRX_MEMTable
    E_T_PRPTYS = New Communication.RRXWS.RRX_PROPERTIESTable
    E_T_VAR = New Communication.RRXWS.RRX_VARTable
    pFUGR.RRXWS_LOAD_VIEW(I_OBJVERS, I_VIEWID, I_WBID, C_S_RETURN, E_T_ATR, E_T_CEL, E_T_CON, E_T_DIM, E_T_FAC, E_T_HRY_TYPES, E_T_MEM, E_T_PRPTYS, E_T_VAR)
  End Sub

  'RRXWS_LOAD_VIEW_CreateTables
  Public Sub RRXWS_LOAD_VIEW_CreateTables(ByRef E_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef E_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef E_T_CON As Communication.RRXWS.RRX_CONTable, ByRef E_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef E_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As Communication.RRXWS.RRX_VARTable) Implements IRRXWS.RRXWS_LOAD_VIEW_CreateTables
    ' Same nine tables as the CreateET form, with no call. There is no drill table here, although
    ' RRXWS_SAVE_VIEW takes one.
    E_T_ATR = New Communication.RRXWS.RRX_ATRTable
    E_T_CEL = New Communication.RRXWS.RRX_CELTable
    E_T_CON = New Communication.RRXWS.RRX_CONTable
    E_T_DIM = New Communication.RRXWS.RRX_DIMTable
    E_T_FAC = New Communication.RRXWS.RRX_FACTable
    E_T_HRY_TYPES = New Communication.RRXWS.RRX_HRY_TYPESTable
    E_T_MEM = New Communication.RRXWS.RRX_MEMTable
    E_T_PRPTYS = New Communication.RRXWS.RRX_PROPERTIESTable
    E_T_VAR = New Communication.RRXWS.RRX_VARTable

  End Sub

  'RRXWS_PUBLISH_OBJECT
  Public Sub RRXWS_PUBLISH_OBJECT(ByRef I_EXTMODUL As String, ByRef I_ITSTYPE As String, ByRef I_MODULPOOL As String, ByRef I_SERVICE As String, ByRef I_THEME As String, ByRef E_RETURN As Integer) Implements IRRXWS.RRXWS_PUBLISH_OBJECT
    ' Every argument is a string except the Integer E_RETURN, and all go in this method's order,
    ' so there is no table to manage.
    pFUGR.RRXWS_PUBLISH_OBJECT(I_EXTMODUL, I_ITSTYPE, I_MODULPOOL, I_SERVICE, I_THEME, E_RETURN)
  End Sub

  'RRXWS_PUBLISH_OBJECT_CreateET
  Public Sub RRXWS_PUBLISH_OBJECT_CreateET(ByRef I_EXTMODUL As String, ByRef I_ITSTYPE As String, ByRef I_MODULPOOL As String, ByRef I_SERVICE As String, ByRef I_THEME As String, ByRef E_RETURN As Integer) Implements IRRXWS.RRXWS_PUBLISH_OBJECT_CreateET
    ' With no tables to create, this makes the same call as the plain form.
    pFUGR.RRXWS_PUBLISH_OBJECT(I_EXTMODUL, I_ITSTYPE, I_MODULPOOL, I_SERVICE, I_THEME, E_RETURN)
  End Sub

  'RRXWS_PUBLISH_OBJECT_CreateTables
  Public Sub RRXWS_PUBLISH_OBJECT_CreateTables() Implements IRRXWS.RRXWS_PUBLISH_OBJECT_CreateTables
  End Sub

  'RRXWS_GET_RENDERER_INPUT_FLAT
  Public Sub RRXWS_GET_RENDERER_INPUT_FLAT(ByRef I_ITEMID As String, ByRef I_PAGENO As String, ByRef E_FORCE_STATEFULL As String, ByRef E_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef E_T_ATTR_DATA_COLUMNS As Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_ATTR_DATA_ROWS As Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_AXIS_ATTRS As Communication.RRXWS.RRX_AXIS_ATTRSTable, ByRef E_T_AXIS_CHARS As Communication.RRXWS.RRX_AXIS_CHARSTable, ByRef E_T_AXIS_DATA_COLUMNS As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_ROWS As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_SLICER As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_INFO As Communication.RRXWS.RRX_AXIS_INFOTable, ByRef E_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef E_T_CELL_DATA As Communication.RRXWS.BAPI6111CDTable, ByRef E_T_CON As Communication.RRXWS.RRX_CONTable, ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef E_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As Communication.RRXWS.RRX_VARTable) Implements IRRXWS.RRXWS_GET_RENDERER_INPUT_FLAT
    ' Arguments keep this method's order. Three outputs share RRX_AXIS_DATATable and two share
    ' RRX_ATTR_DATATable, so swapping columns, rows or slicer in this long list would compile
    ' silently.
    pFUGR.RRXWS_GET_RENDERER_INPUT_FLAT(I_ITEMID, I_PAGENO, E_FORCE_STATEFULL, E_T_ATR, E_T_ATTR_DATA_COLUMNS, E_T_ATTR_DATA_ROWS, E_T_AXIS_ATTRS, E_T_AXIS_CHARS, E_T_AXIS_DATA_COLUMNS, E_T_AXIS_DATA_ROWS, E_T_AXIS_DATA_SLICER, E_T_AXIS_INFO, E_T_CEL, E_T_CELL_DATA, E_T_CON, E_T_CUSTOM_ATR, E_T_DIM, E_T_FAC, E_T_HRY_TYPES, E_T_MEM, E_T_NAMED_ATR, E_T_PRPTYS, E_T_VAR)
  End Sub

  'RRXWS_GET_RENDERER_INPUT_FLAT_CreateET
  Public Sub RRXWS_GET_RENDERER_INPUT_FLAT_CreateET(ByRef I_ITEMID As String, ByRef I_PAGENO As String, ByRef E_FORCE_STATEFULL As String, ByRef E_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef E_T_ATTR_DATA_COLUMNS As Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_ATTR_DATA_ROWS As Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_AXIS_ATTRS As Communication.RRXWS.RRX_AXIS_ATTRSTable, ByRef E_T_AXIS_CHARS As Communication.RRXWS.RRX_AXIS_CHARSTable, ByRef E_T_AXIS_DATA_COLUMNS As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_ROWS As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_SLICER As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_INFO As Communication.RRXWS.RRX_AXIS_INFOTable, ByRef E_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef E_T_CELL_DATA As Communication.RRXWS.BAPI6111CDTable, ByRef E_T_CON As Communication.RRXWS.RRX_CONTable, ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef E_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As Communication.RRXWS.RRX_VARTable) Implements IRRXWS.RRXWS_GET_RENDERER_INPUT_FLAT_CreateET
    ' Each of the twenty output tables gets its own instance, even where types repeat, so columns,
    ' rows and slicer start as separate objects. E_FORCE_STATEFULL is a string output and is not
    ' reset.
    E_T_ATR = New Communication.RRXWS.RRX_ATRTable
    E_T_ATTR_DATA_COLUMNS = New Communication.RRXWS.RRX_ATTR_DATATable
    E_T_ATTR_DATA_ROWS = New Communication.RRXWS.RRX_ATTR_DATATable
    E_T_AXIS_ATTRS = New Communication.RRXWS.RRX_AXIS_ATTRSTable
    E_T_AXIS_CHARS = New Communication.RRXWS.RRX_AXIS_CHARSTable
    E_T_AXIS_DATA_COLUMNS = New Communication.RRXWS.RRX_AXIS_DATATable
    E_T_AXIS_DATA_ROWS = New Communication.RRXWS.RRX_AXIS_DATATable
    E_T_AXIS_DATA_SLICER = New Communication.RRXWS.RRX_AXIS_DATATable
    E_T_AXIS_INFO = New Communication.RRXWS.RRX_AXIS_INFOTable
    E_T_CEL = New Communication.RRXWS.RRX_CELTable
    E_T_CELL_DATA = New Communication.RRXWS.BAPI6111CDTable
    E_T_CON = New Communication.RRXWS.RRX_CONTable
    E_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    E_T_DIM = New Communication.RRXWS.RRX_DIMTable
    E_T_FAC = New Communication.RRXWS.RRX_FACTable
    E_T_HRY_TYPES = New Communication.RRXWS.RRX_HRY_TYPESTable
    E_T_MEM = New Communication.RRXWS.RRX_MEMTable
    E_T_NAMED_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable
    E_T_PRPTYS = New Communication.RRXWS.RRX_PROPERTIESTable
    E_T_VAR = New Communication.RRXWS.RRX_VARTable
    ' I_PAGENO is declared as a string and passed as given; the call uses the tables created above
    ' in the same order as the plain form.
    pFUGR.RRXWS_GET_RENDERER_INPUT_FLAT(I_ITEMID, I_PAGENO, E_FORCE_STATEFULL, E_T_ATR, E_T_ATTR_DATA_COLUMNS, E_T_ATTR_DATA_ROWS, E_T_AXIS_ATTRS, E_T_AXIS_CHARS, E_T_AXIS_DATA_COLUMNS, E_T_AXIS_DATA_ROWS, E_T_AXIS_DATA_SLICER, E_T_AXIS_INFO, E_T_CEL, E_T_CELL_DATA, E_T_CON, E_T_CUSTOM_ATR, E_T_DIM, E_T_FAC, E_T_HRY_TYPES, E_T_MEM, E_T_NAMED_ATR, E_T_PRPTYS, E_T_VAR)
  End Sub

  'RRXWS_GET_RENDERER_INPUT_FLAT_CreateTables
  Public Sub RRXWS_GET_RENDERER_INPUT_FLAT_CreateTables(ByRef E_T_ATR As Communication.RRXWS.RRX_ATRTable, ByRef E_T_ATTR_DATA_COLUMNS As Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_ATTR_DATA_ROWS As Communication.RRXWS.RRX_ATTR_DATATable, ByRef E_T_AXIS_ATTRS As Communication.RRXWS.RRX_AXIS_ATTRSTable, ByRef E_T_AXIS_CHARS As Communication.RRXWS.RRX_AXIS_CHARSTable, ByRef E_T_AXIS_DATA_COLUMNS As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_ROWS As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_DATA_SLICER As Communication.RRXWS.RRX_AXIS_DATATable, ByRef E_T_AXIS_INFO As Communication.RRXWS.RRX_AXIS_INFOTable, ByRef E_T_CEL As Communication.RRXWS.RRX_CELTable, ByRef E_T_CELL_DATA As Communication.RRXWS.BAPI6111CDTable, ByRef E_T_CON As Communication.RRXWS.RRX_CONTable, ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_DIM As Communication.RRXWS.RRX_DIMTable, ByRef E_T_FAC As Communication.RRXWS.RRX_FACTable, ByRef E_T_HRY_TYPES As Communication.RRXWS.RRX_HRY_TYPESTable, ByRef E_T_MEM As Communication.RRXWS.RRX_MEMTable, ByRef E_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_PRPTYS As Communication.RRXWS.RRX_PROPERTIESTable, ByRef E_T_VAR As Communication.RRXWS.RRX_VARTable) Implements IRRXWS.RRXWS_GET_RENDERER_INPUT_FLAT_CreateTables
    ' The same twenty tables as the CreateET form, created without a call.
    E_T_ATR = New Communication.RRXWS.RRX_ATRTable
    E_T_ATTR_DATA_COLUMNS = New Communication.RRXWS.RRX_ATTR_DATATable
    E_T_ATTR_DATA_ROWS = New Communication.RRXWS.RRX_ATTR_DATATable
    E_T_AXIS_ATTRS = New Communication.RRXWS.RRX_AXIS_ATTRSTable
    E_T_AXIS_CHARS = New Communication.RRXWS.RRX_AXIS_CHARSTable
    E_T_AXIS_DATA_COLUMNS = New Communication.RRXWS.RRX_AXIS_DATATable
    E_T_AXIS_DATA_ROWS = New Communication.RRXWS.RRX_AXIS_DATATable
    E_T_AXIS_DATA_SLICER = New Communication.RRXWS.RRX_AXIS_DATATable
    E_T_AXIS_INFO = New Communication.RRXWS.RRX_AXIS_INFOTable
    E_T_CEL = New Communication.RRXWS.RRX_CELTable
    E_T_CELL_DATA = New Communication.RRXWS.BAPI6111CDTable
    E_T_CON = New Communication.RRXWS.RRX_CONTable
    E_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    E_T_DIM = New Communication.RRXWS.RRX_DIMTable
    E_T_FAC = New Communication.RRXWS.RRX_FACTable
    E_T_HRY_TYPES = New Communication.RRXWS.RRX_HRY_TYPESTable
    E_T_MEM = New Communication.RRXWS.RRX_MEMTable
    E_T_NAMED_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable
    E_T_PRPTYS = New Communication.RRXWS.RRX_PROPERTIESTable
    E_T_VAR = New Communication.RRXWS.RRX_VARTable

  End Sub

  'RRXWS_MIME_EXPORT
  Public Sub RRXWS_MIME_EXPORT(ByRef E_SUBRC As Integer, ByRef I_T_FOLDER As Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable, ByRef E_T_VERSION As Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable) Implements IRRXWS.RRXWS_MIME_EXPORT
    ' The proxy takes the output table E_T_VERSION before the input table I_T_FOLDER, the reverse
    ' of this method. Their types differ, so the compiler checks this order.
    pFUGR.RRXWS_MIME_EXPORT(E_SUBRC, E_T_VERSION, I_T_FOLDER)
  End Sub

  'RRXWS_MIME_EXPORT_CreateET
  Public Sub RRXWS_MIME_EXPORT_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_FOLDER As Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable, ByRef E_T_VERSION As Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable) Implements IRRXWS.RRXWS_MIME_EXPORT_CreateET
    ' Only the version table is created; I_T_FOLDER is sent as the caller passed it.
    E_T_VERSION = New Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable
    pFUGR.RRXWS_MIME_EXPORT(E_SUBRC, E_T_VERSION, I_T_FOLDER)
  End Sub

  'RRXWS_MIME_EXPORT_CreateTables
  Public Sub RRXWS_MIME_EXPORT_CreateTables(ByRef I_T_FOLDER As Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable, ByRef E_T_VERSION As Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable) Implements IRRXWS.RRXWS_MIME_EXPORT_CreateTables
    ' Creates both the folder input and the version output, giving the caller an empty I_T_FOLDER
    ' to fill.
    I_T_FOLDER = New Communication.RRXWS.RSZ_PUBL_MIME_EXPORTTable
    E_T_VERSION = New Communication.RRXWS.RSZ_PUBL_MIME_VERSIONTable

  End Sub

  'RRXWS_SAVE_ITEM_I
  Public Sub RRXWS_SAVE_ITEM_I(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef I_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_SAVE_ITEM_I
    ' E_T_RETURN moves from last to fourth, ahead of the two input tables; the three strings
    ' before it keep their order.
    pFUGR.RRXWS_SAVE_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)
  End Sub

  'RRXWS_SAVE_ITEM_I_CreateET
  Public Sub RRXWS_SAVE_ITEM_I_CreateET(ByRef I_ITEMID As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef I_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_SAVE_ITEM_I_CreateET
    ' Only the return table is replaced; the attribute tables are inputs and go as given.
    E_T_RETURN = New Communication.RRXWS.BAPIRET2Table
    pFUGR.RRXWS_SAVE_ITEM_I(I_ITEMID, I_VIEWID, I_WBID, E_T_RETURN, I_T_CUSTOM_ATR, I_T_NAMED_ATR)
  End Sub

  'RRXWS_SAVE_ITEM_I_CreateTables
  Public Sub RRXWS_SAVE_ITEM_I_CreateTables(ByRef I_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef I_T_NAMED_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable, ByRef E_T_RETURN As Communication.RRXWS.BAPIRET2Table) Implements IRRXWS.RRXWS_SAVE_ITEM_I_CreateTables
    ' Creates both attribute input tables and the return table, with no call.
    I_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    I_T_NAMED_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable
    E_T_RETURN = New Communication.RRXWS.BAPIRET2Table

  End Sub

  'RRXWS_RENDERER_GET
  Public Sub RRXWS_RENDERER_GET(ByRef I_PUBLISHER As String, ByRef E_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_ATTRIBUTE As Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_RENDERER As Communication.RRXWS.RRXWS_RENDERERTable) Implements IRRXWS.RRXWS_RENDERER_GET
    ' The proxy takes E_T_ATTR_DEP before E_T_ATTRIBUTE, as in RRXWS_RENDERER_GET_I. E_RETURN here
    ' is a single BAPIRET2 rather than a BAPIRET2Table.
    pFUGR.RRXWS_RENDERER_GET(I_PUBLISHER, E_RETURN, E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_RENDERER)
  End Sub

  'RRXWS_RENDERER_GET_CreateET
  Public Sub RRXWS_RENDERER_GET_CreateET(ByRef I_PUBLISHER As String, ByRef E_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_ATTRIBUTE As Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_RENDERER As Communication.RRXWS.RRXWS_RENDERERTable) Implements IRRXWS.RRXWS_RENDERER_GET_CreateET
    ' The three tables are replaced; E_RETURN is not a table and is passed as the caller gave it.
    E_T_ATTRIBUTE = New Communication.RRXWS.RRXWS_ATTRIBUTETable
    E_T_ATTR_DEP = New Communication.RRXWS.RRXWS_RENDERER_DEPTable
    E_T_RENDERER = New Communication.RRXWS.RRXWS_RENDERERTable
    pFUGR.RRXWS_RENDERER_GET(I_PUBLISHER, E_RETURN, E_T_ATTR_DEP, E_T_ATTRIBUTE, E_T_RENDERER)
  End Sub

  'RRXWS_RENDERER_GET_CreateTables
  Public Sub RRXWS_RENDERER_GET_CreateTables(ByRef E_T_ATTRIBUTE As Communication.RRXWS.RRXWS_ATTRIBUTETable, ByRef E_T_ATTR_DEP As Communication.RRXWS.RRXWS_RENDERER_DEPTable, ByRef E_T_RENDERER As Communication.RRXWS.RRXWS_RENDERERTable) Implements IRRXWS.RRXWS_RENDERER_GET_CreateTables
    ' Same three tables as the CreateET form, with no call.
    E_T_ATTRIBUTE = New Communication.RRXWS.RRXWS_ATTRIBUTETable
    E_T_ATTR_DEP = New Communication.RRXWS.RRXWS_RENDERER_DEPTable
    E_T_RENDERER = New Communication.RRXWS.RRXWS_RENDERERTable

  End Sub

  'RRXWS_LOAD_ITEM
  Public Sub RRXWS_LOAD_ITEM(ByRef I_ITEMID As String, ByRef I_OBJVERS As String, ByRef I_PUBLISHER As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements IRRXWS.RRXWS_LOAD_ITEM
    ' The order matches this method's list: five strings, then C_S_RETURN, then the two output
    ' tables.
    pFUGR.RRXWS_LOAD_ITEM(I_ITEMID, I_OBJVERS, I_PUBLISHER, I_VIEWID, I_WBID, C_S_RETURN, E_T_CUSTOM_ATR, E_T_RENDER_ATR)
  End Sub

  'RRXWS_LOAD_ITEM_CreateET
  Public Sub RRXWS_LOAD_ITEM_CreateET(ByRef I_ITEMID As String, ByRef I_OBJVERS As String, ByRef I_PUBLISHER As String, ByRef I_VIEWID As String, ByRef I_WBID As String, ByRef C_S_RETURN As Communication.RRXWS.BAPIRET2, ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements IRRXWS.RRXWS_LOAD_ITEM_CreateET
    ' Both output tables start empty; C_S_RETURN and the five strings are passed untouched.
    E_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    E_T_RENDER_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable
    pFUGR.RRXWS_LOAD_ITEM(I_ITEMID, I_OBJVERS, I_PUBLISHER, I_VIEWID, I_WBID, C_S_RETURN, E_T_CUSTOM_ATR, E_T_RENDER_ATR)
  End Sub

  'RRXWS_LOAD_ITEM_CreateTables
  Public Sub RRXWS_LOAD_ITEM_CreateTables(ByRef E_T_CUSTOM_ATR As Communication.RRXWS.BAPICONTENTable, ByRef E_T_RENDER_ATR As Communication.RRXWS.RRXWS_RENDER_ATRTable) Implements IRRXWS.RRXWS_LOAD_ITEM_CreateTables
    ' Only the two output tables are created; no remote call is made.
    E_T_CUSTOM_ATR = New Communication.RRXWS.BAPICONTENTable
    E_T_RENDER_ATR = New Communication.RRXWS.RRXWS_RENDER_ATRTable

  End Sub

#End Region
End Class
