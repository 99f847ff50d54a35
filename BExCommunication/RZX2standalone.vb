' Implements IRZX2 by handing each operation to one BExGeneratedRZX2 instance, pFUGR, created in
' the constructor. The only state shared across calls is that proxy and the connection given to it
' through SAPConnection, so the expected order is: construct, assign SAPConnection, then call
' operations. Each RZX2_ operation comes in three forms. The plain form passes the caller's tables
' straight through. The _CreateET form first replaces whatever export (E_) tables the operation
' has with new empty ones and then calls. The _CreateTables form only allocates fresh tables and
' makes no call. Many wrappers reorder their arguments, because the proxy lists its parameters in
' a different order from the interface.
Imports SAP.Connector
Imports BExGeneratedAll

''' <summary>standalone class of RZX2</summary>
Public Class RZX2standalone
  Implements IRZX2


  ' Members variables

  Private pConnection As BExSAPConnection
  ''' <summary>
  ''' Created once in New and never replaced, so every forwarded call and every connection change
  ''' reaches this same proxy instance. Nothing in this class releases it.
  ''' </summary>
  Private pFUGR As dramevel.bi.et.Communication.RZX2.BExGeneratedRZX2

  ' Properties

  '''<summary>Define the connection or set it to NULL if connection lost. Note, that the connection is not owned and not disposed!</summary>
  Public Property SAPConnection() As BExSAPConnection Implements IRZX2.SAPConnection
    Get
      ' Returns the wrapper object as it was assigned, not the proxy's current connection. The two
      ' stay in step only while every connection change goes through this setter.
      Return pConnection
    End Get
    Set(ByVal value As BExSAPConnection)
      ' Stored before the proxy is touched. If the assignment to pFUGR below throws, the getter
      ' already reports the new value while the proxy has not been updated.
      pConnection = value
      'If Connected set connection
      If value Is Nothing Then
        ' After this, later forwarded calls reach the proxy with no connection; this class does
        ' not reject them itself.
        pFUGR.Connection = Nothing
      Else
        ' The inner Connection is read once, here. If the BExSAPConnection later changes its inner
        ' connection, nothing in this class passes that on to the proxy until SAPConnection is
        ' assigned again.
        pFUGR.Connection = pConnection.Connection
      End If
    End Set
  End Property


  Public Sub InitPrepare() Implements IRZX2.InitPrepare

    Dim tempRSZW_BLOBDATATable As New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()
    tempRSZW_BLOBDATATable.Clear()

  End Sub

  ''' <summary>
  ''' Copies exactly BLOBID, BLOBLEN and CHARTTYPE from iSrc to eTgt, one field at a time; any field
  ''' not assigned here keeps its value on eTgt. It does not use pFUGR or the connection, so it can
  ''' run before SAPConnection is set.
  ''' </summary>
  Public Sub CopyContent_RSZW_BLOBINFO(ByVal iSrc As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFO, ByVal eTgt As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFO) Implements IRZX2.CopyContent_RSZW_BLOBINFO
    eTgt.BLOBID = iSrc.BLOBID
    eTgt.BLOBLEN = iSrc.BLOBLEN
    eTgt.CHARTTYPE = iSrc.CHARTTYPE
  End Sub

  ''' <summary>
  ''' Copies only LINE. Like the BLOBINFO copy, it is independent of the proxy and the connection.
  ''' </summary>
  Public Sub CopyContent_RSZW_BLOBDATA(ByVal iSrc As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATA, ByVal eTgt As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATA) Implements IRZX2.CopyContent_RSZW_BLOBDATA
    eTgt.LINE = iSrc.LINE
  End Sub

  ''' <summary>
  ''' Second entry point for the same proxy operation as RZX2_OPEN_OBJECTS_GET. The changing and
  ''' export tables are listed before the filter and import tables. The proxy receives the same
  ''' argument order from both, so both give the same result for the same tables.
  ''' </summary>
  Public Sub OpenObjectsGet(ByRef eSubrc As Integer, ByRef ctProps As dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable, ByRef etNodes As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable, ByRef etParams As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable, ByRef itFilter As dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable, ByRef itParams As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable) Implements IRZX2.OpenObjectsGet
    If pFUGR.Connection Is Nothing Then
      'no connection was defined
    End If
    ' Proxy order is return code, changing properties, the two export tables, then filter and
    ' import parameters.
    pFUGR.RZX2_OPEN_OBJECTS_GET(eSubrc, ctProps, etNodes, etParams, itFilter, itParams)
  End Sub

  ''' <summary>
  ''' Same forwarding as RZX2_TREE_DELETE_RFC. Only the import table and the return code travel, so
  ''' the caller learns the outcome from eSubrc alone.
  ''' </summary>
  Public Sub TreeDeleteRFC(ByRef eSubrc As Integer, ByRef itParams As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJ_DELETETable) Implements IRZX2.TreeDeleteRFC
    pFUGR.RZX2_TREE_DELETE_RFC(eSubrc, itParams)
  End Sub

  ''' <summary>
  ''' Alias of RZX2_OBJECT_DELETE with the interface's own parameter order. Both reach the identical
  ''' proxy call.
  ''' </summary>
  Public Sub ObjectDelete(ByRef eSubrc As Integer, ByRef itParams As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDELETETable, ByRef etParams As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJDELETETable, ByRef etUsedBy As dramevel.bi.et.Communication.RZX2.RSZW_USELISTTable) Implements IRZX2.ObjectDelete
    ' itParams moves from second place to last, because the proxy takes return code, export
    ' tables, then the import table.
    pFUGR.RZX2_OBJECT_DELETE(eSubrc, etParams, etUsedBy, itParams)
  End Sub

  ''' <summary>
  ''' Alias of RZX2_NODE_MANIPULATION. The parameter tables use RZX2_-prefixed types, while the tree
  ''' nodes reuse RSZW_TREENODESTable, the same type OpenObjectsGet fills.
  ''' </summary>
  Public Sub NodeManipulation(ByRef eSubrc As Integer, ByRef itParams As dramevel.bi.et.Communication.RZX2.RZX2_IPAR_NODE_PROPERTIESTable, ByRef etParams As dramevel.bi.et.Communication.RZX2.RZX2_EPAR_NODE_PROPERTIESTable, ByRef etTreeNodes As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable) Implements IRZX2.NodeManipulation
    ' Import table moved behind both export tables, matching the proxy's order.
    pFUGR.RZX2_NODE_MANIPULATION(eSubrc, etParams, etTreeNodes, itParams)
  End Sub

  ''' <summary>
  ''' Alias of RZX2_OBJECT_SAVE_CHECK. The proxy gets the export table before the import table.
  ''' </summary>
  Public Sub ObjectSaveCheck(ByRef eSubrc As Integer, ByRef itParams As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJSAVECHKTable, ByRef etParams As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJSAVECHKTable) Implements IRZX2.ObjectSaveCheck
    pFUGR.RZX2_OBJECT_SAVE_CHECK(eSubrc, etParams, itParams)
  End Sub

  ''' <summary>Create instance of standalone class</summary>
  Sub New()

    ' Because the proxy exists from construction on, the SAPConnection setter can write
    ' pFUGR.Connection without a null check. Until SAPConnection is assigned, the proxy's
    ' connection is whatever it starts with.
    pFUGR = New dramevel.bi.et.Communication.RZX2.BExGeneratedRZX2()

  End Sub


  ''' <summary>
  ''' Enqueue carries only an import table and the return code, forwarded in signature order.
  ''' </summary>
  Public Sub RZX2_OBJECT_ENQUEUE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable) Implements IRZX2.RZX2_OBJECT_ENQUEUE

    pFUGR.RZX2_OBJECT_ENQUEUE(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' RZX2_OBJECT_ENQUEUE has no export tables, so there is nothing to allocate and this body is the
  ''' same call as the plain form.
  ''' </summary>
  Public Sub RZX2_OBJECT_ENQUEUE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable) Implements IRZX2.RZX2_OBJECT_ENQUEUE_CreateET

    pFUGR.RZX2_OBJECT_ENQUEUE(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' ByRef assignment replaces the caller's variable. For example, a caller whose I_T_PARAMS held
  ''' two rows gets back a new empty table and must fill it before calling.
  ''' </summary>
  Public Sub RZX2_OBJECT_ENQUEUE_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable) Implements IRZX2.RZX2_OBJECT_ENQUEUE_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable()

  End Sub

  ''' <summary>
  ''' Plain form: nothing is allocated, so every table must already exist. Results land in whatever
  ''' tables the caller passed.
  ''' </summary>
  Public Sub RZX2_ITEM_GET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMGETTable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMGETTable) Implements IRZX2.RZX2_ITEM_GET

    ' I_T_PARAMS is second in the signature but last in the call; the proxy wants all five export
    ' tables first.
    pFUGR.RZX2_ITEM_GET(E_SUBRC, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Replaces all five export tables with new empty ones before the call, so results never mix with
  ''' rows left from an earlier call. I_T_PARAMS is kept as supplied and must already hold the
  ''' request.
  ''' </summary>
  Public Sub RZX2_ITEM_GET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMGETTable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMGETTable) Implements IRZX2.RZX2_ITEM_GET_CreateET

    E_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable

    E_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable

    E_T_ITEM = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable

    E_T_ITEMATTR = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMGETTable

    ' Same proxy call as the plain form; only the freshly created export tables differ.
    pFUGR.RZX2_ITEM_GET(E_SUBRC, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the import table and all five export tables and makes no call. A caller can then
  ''' fill I_T_PARAMS and pass the same variables to the plain RZX2_ITEM_GET.
  ''' </summary>
  Public Sub RZX2_ITEM_GET_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMGETTable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMGETTable) Implements IRZX2.RZX2_ITEM_GET_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMGETTable()

    E_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()

    E_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable()

    E_T_ITEM = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable()

    E_T_ITEMATTR = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMGETTable()

  End Sub

  ''' <summary>
  ''' Besides the tables, the scalars E_SUBRC and E_TEMPLATE are passed to the proxy. C_T_TEMPLATE
  ''' sits between them and the export tables in the call.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_GET(ByRef E_SUBRC As Integer, ByRef E_TEMPLATE As String, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLGETTable, ByRef C_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLGETTable) Implements IRZX2.RZX2_TEMPLATE_GET

    ' Two pairs share a type: E_T_BLOBDATA and E_T_ITEMBLOBDATA are both RSZW_BLOBDATATable, and
    ' E_T_BLOBINFO and E_T_ITEMBLOBINFO are both RSZW_BLOBINFOTable. Swapping either pair in this
    ' call would still compile, so keep these positions exactly as they are.
    pFUGR.RZX2_TEMPLATE_GET(E_SUBRC, E_TEMPLATE, C_T_TEMPLATE, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the seven export tables only. C_T_TEMPLATE and I_T_PARAMS are passed on as the
  ''' caller gave them, so the changing table must already exist.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_GET_CreateET(ByRef E_SUBRC As Integer, ByRef E_TEMPLATE As String, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLGETTable, ByRef C_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLGETTable) Implements IRZX2.RZX2_TEMPLATE_GET_CreateET

    E_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable

    E_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable

    E_T_ITEM = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable

    E_T_ITEMATTR = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable

    ' The item blob tables get their own instances, separate from E_T_BLOBDATA and E_T_BLOBINFO
    ' above, so the two result sets never share one table object.
    E_T_ITEMBLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable

    E_T_ITEMBLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLGETTable

    ' Same argument order as the plain RZX2_TEMPLATE_GET, including the same-typed blob pairs.
    pFUGR.RZX2_TEMPLATE_GET(E_SUBRC, E_TEMPLATE, C_T_TEMPLATE, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates all nine tables, including the changing C_T_TEMPLATE. E_TEMPLATE and E_SUBRC are not
  ''' parameters here, since scalars need no allocation.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_GET_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLGETTable, ByRef C_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLGETTable) Implements IRZX2.RZX2_TEMPLATE_GET_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLGETTable()

    C_T_TEMPLATE = New dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable()

    E_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()

    E_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable()

    E_T_ITEM = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable()

    E_T_ITEMATTR = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable()

    E_T_ITEMBLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()

    E_T_ITEMBLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLGETTable()

  End Sub

  ''' <summary>
  ''' Dequeue mirrors enqueue: import table and return code, in signature order.
  ''' </summary>
  Public Sub RZX2_OBJECT_DEQUEUE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable) Implements IRZX2.RZX2_OBJECT_DEQUEUE

    pFUGR.RZX2_OBJECT_DEQUEUE(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Dequeue has no export table to allocate, so this makes the identical call to
  ''' RZX2_OBJECT_DEQUEUE.
  ''' </summary>
  Public Sub RZX2_OBJECT_DEQUEUE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable) Implements IRZX2.RZX2_OBJECT_DEQUEUE_CreateET

    pFUGR.RZX2_OBJECT_DEQUEUE(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' The import table is the only table dequeue has, so it is the sole allocation.
  ''' </summary>
  Public Sub RZX2_OBJECT_DEQUEUE_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable) Implements IRZX2.RZX2_OBJECT_DEQUEUE_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable()

  End Sub

  ''' <summary>
  ''' The export list is a W3HTMLTable rather than an RSZW_ type. The proxy takes it before
  ''' I_T_PARAMS.
  ''' </summary>
  Public Sub RZX2_GET_STYLESHEETS(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_STYLESHTable, ByRef E_T_LIST As dramevel.bi.et.Communication.RZX2.W3HTMLTable) Implements IRZX2.RZX2_GET_STYLESHEETS

    pFUGR.RZX2_GET_STYLESHEETS(E_SUBRC, E_T_LIST, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' A list reused from an earlier call is swapped for an empty one, so old rows are not part of
  ''' what the caller reads after the call.
  ''' </summary>
  Public Sub RZX2_GET_STYLESHEETS_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_STYLESHTable, ByRef E_T_LIST As dramevel.bi.et.Communication.RZX2.W3HTMLTable) Implements IRZX2.RZX2_GET_STYLESHEETS_CreateET

    E_T_LIST = New dramevel.bi.et.Communication.RZX2.W3HTMLTable

    pFUGR.RZX2_GET_STYLESHEETS(E_SUBRC, E_T_LIST, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates both tables without calling the proxy.
  ''' </summary>
  Public Sub RZX2_GET_STYLESHEETS_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_STYLESHTable, ByRef E_T_LIST As dramevel.bi.et.Communication.RZX2.W3HTMLTable) Implements IRZX2.RZX2_GET_STYLESHEETS_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_STYLESHTable()

    E_T_LIST = New dramevel.bi.et.Communication.RZX2.W3HTMLTable()

  End Sub

  ''' <summary>
  ''' Forwards with E_T_PARAMS ahead of I_T_PARAMS. The two have different types (EPAR and IPAR), so
  ''' the compiler would reject an accidental swap here.
  ''' </summary>
  Public Sub RZX2_HTML_ESCAPE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ESCAPETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ESCAPETable) Implements IRZX2.RZX2_HTML_ESCAPE

    pFUGR.RZX2_HTML_ESCAPE(E_SUBRC, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Fresh E_T_PARAMS before the call; I_T_PARAMS must already be filled by the caller.
  ''' </summary>
  Public Sub RZX2_HTML_ESCAPE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ESCAPETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ESCAPETable) Implements IRZX2.RZX2_HTML_ESCAPE_CreateET

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ESCAPETable

    pFUGR.RZX2_HTML_ESCAPE(E_SUBRC, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the escape import and export tables only.
  ''' </summary>
  Public Sub RZX2_HTML_ESCAPE_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ESCAPETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ESCAPETable) Implements IRZX2.RZX2_HTML_ESCAPE_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ESCAPETable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ESCAPETable()

  End Sub

  ''' <summary>
  ''' Reaches the same proxy call as ObjectDelete, with the import table moved behind E_T_PARAMS and
  ''' E_T_USEDBY.
  ''' </summary>
  Public Sub RZX2_OBJECT_DELETE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDELETETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJDELETETable, ByRef E_T_USEDBY As dramevel.bi.et.Communication.RZX2.RSZW_USELISTTable) Implements IRZX2.RZX2_OBJECT_DELETE

    pFUGR.RZX2_OBJECT_DELETE(E_SUBRC, E_T_PARAMS, E_T_USEDBY, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Both export tables are replaced, so after return the caller must read the results through
  ''' these same variables; the objects they held before the call receive nothing.
  ''' </summary>
  Public Sub RZX2_OBJECT_DELETE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDELETETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJDELETETable, ByRef E_T_USEDBY As dramevel.bi.et.Communication.RZX2.RSZW_USELISTTable) Implements IRZX2.RZX2_OBJECT_DELETE_CreateET

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJDELETETable

    E_T_USEDBY = New dramevel.bi.et.Communication.RZX2.RSZW_USELISTTable

    pFUGR.RZX2_OBJECT_DELETE(E_SUBRC, E_T_PARAMS, E_T_USEDBY, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the import table and both export tables for object deletion.
  ''' </summary>
  Public Sub RZX2_OBJECT_DELETE_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDELETETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJDELETETable, ByRef E_T_USEDBY As dramevel.bi.et.Communication.RZX2.RSZW_USELISTTable) Implements IRZX2.RZX2_OBJECT_DELETE_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDELETETable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJDELETETable()

    E_T_USEDBY = New dramevel.bi.et.Communication.RZX2.RSZW_USELISTTable()

  End Sub

  ''' <summary>
  ''' Two changing tables, C_T_ITEM and C_T_QUERYVIEW, go to the proxy right after E_SUBRC. The
  ''' export tables follow, and I_T_PARAMS is last.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_INFO_GET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLINFOGETTable, ByRef C_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef C_T_QUERYVIEW As dramevel.bi.et.Communication.RZX2.RSZW_QUERYVIEWTable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLINFOGETTable, ByRef E_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable) Implements IRZX2.RZX2_TEMPLATE_INFO_GET

    ' As in template get, the blob data and item blob data tables share a type, as do the two blob
    ' info tables. Their order is not checked by the compiler.
    pFUGR.RZX2_TEMPLATE_INFO_GET(E_SUBRC, C_T_ITEM, C_T_QUERYVIEW, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, E_T_TEMPLATE, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the seven export tables but passes C_T_ITEM and C_T_QUERYVIEW through as supplied.
  ''' Neither is checked for Nothing here.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_INFO_GET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLINFOGETTable, ByRef C_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef C_T_QUERYVIEW As dramevel.bi.et.Communication.RZX2.RSZW_QUERYVIEWTable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLINFOGETTable, ByRef E_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable) Implements IRZX2.RZX2_TEMPLATE_INFO_GET_CreateET

    E_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable

    E_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable

    E_T_ITEMATTR = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable

    E_T_ITEMBLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable

    E_T_ITEMBLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLINFOGETTable

    E_T_TEMPLATE = New dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable

    ' Identical argument list to the plain RZX2_TEMPLATE_INFO_GET; only the new export objects
    ' differ.
    pFUGR.RZX2_TEMPLATE_INFO_GET(E_SUBRC, C_T_ITEM, C_T_QUERYVIEW, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, E_T_TEMPLATE, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates all ten tables, both changing tables included.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_INFO_GET_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLINFOGETTable, ByRef C_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef C_T_QUERYVIEW As dramevel.bi.et.Communication.RZX2.RSZW_QUERYVIEWTable, ByRef E_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLINFOGETTable, ByRef E_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable) Implements IRZX2.RZX2_TEMPLATE_INFO_GET_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLINFOGETTable()

    C_T_ITEM = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable()

    C_T_QUERYVIEW = New dramevel.bi.et.Communication.RZX2.RSZW_QUERYVIEWTable()

    E_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()

    E_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable()

    E_T_ITEMATTR = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable()

    E_T_ITEMBLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()

    E_T_ITEMBLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLINFOGETTable()

    E_T_TEMPLATE = New dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable()

  End Sub

  ''' <summary>
  ''' Same proxy call as TreeDeleteRFC; either entry point may be used.
  ''' </summary>
  Public Sub RZX2_TREE_DELETE_RFC(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJ_DELETETable) Implements IRZX2.RZX2_TREE_DELETE_RFC

    pFUGR.RZX2_TREE_DELETE_RFC(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Tree deletion has no export tables, so this is the plain call unchanged.
  ''' </summary>
  Public Sub RZX2_TREE_DELETE_RFC_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJ_DELETETable) Implements IRZX2.RZX2_TREE_DELETE_RFC_CreateET

    pFUGR.RZX2_TREE_DELETE_RFC(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' The single import table is the only allocation.
  ''' </summary>
  Public Sub RZX2_TREE_DELETE_RFC_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJ_DELETETable) Implements IRZX2.RZX2_TREE_DELETE_RFC_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJ_DELETETable()

  End Sub

  ''' <summary>
  ''' Proxy order puts the export table before the import table.
  ''' </summary>
  Public Sub RZX2_OBJECT_SAVE_CHECK(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJSAVECHKTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJSAVECHKTable) Implements IRZX2.RZX2_OBJECT_SAVE_CHECK

    pFUGR.RZX2_OBJECT_SAVE_CHECK(E_SUBRC, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Only E_T_PARAMS is replaced before the call.
  ''' </summary>
  Public Sub RZX2_OBJECT_SAVE_CHECK_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJSAVECHKTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJSAVECHKTable) Implements IRZX2.RZX2_OBJECT_SAVE_CHECK_CreateET

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJSAVECHKTable

    pFUGR.RZX2_OBJECT_SAVE_CHECK(E_SUBRC, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates both save-check tables without calling.
  ''' </summary>
  Public Sub RZX2_OBJECT_SAVE_CHECK_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJSAVECHKTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJSAVECHKTable) Implements IRZX2.RZX2_OBJECT_SAVE_CHECK_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJSAVECHKTable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OBJSAVECHKTable()

  End Sub

  ''' <summary>
  ''' The signature lists the two import tables first. The proxy call puts them last, after
  ''' C_T_PROPS and both export tables, the same order OpenObjectsGet uses.
  ''' </summary>
  Public Sub RZX2_OPEN_OBJECTS_GET(ByRef E_SUBRC As Integer, ByRef I_T_FILTER As dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable, ByRef C_T_PROPS As dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable, ByRef E_T_NODES As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable) Implements IRZX2.RZX2_OPEN_OBJECTS_GET

    pFUGR.RZX2_OPEN_OBJECTS_GET(E_SUBRC, C_T_PROPS, E_T_NODES, E_T_PARAMS, I_T_FILTER, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Only E_T_NODES and E_T_PARAMS are allocated. C_T_PROPS is a changing table and must be
  ''' supplied by the caller.
  ''' </summary>
  Public Sub RZX2_OPEN_OBJECTS_GET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_FILTER As dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable, ByRef C_T_PROPS As dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable, ByRef E_T_NODES As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable) Implements IRZX2.RZX2_OPEN_OBJECTS_GET_CreateET

    E_T_NODES = New dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable

    pFUGR.RZX2_OPEN_OBJECTS_GET(E_SUBRC, C_T_PROPS, E_T_NODES, E_T_PARAMS, I_T_FILTER, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates all five tables, the filter table included.
  ''' </summary>
  Public Sub RZX2_OPEN_OBJECTS_GET_CreateTables(ByRef I_T_FILTER As dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable, ByRef C_T_PROPS As dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable, ByRef E_T_NODES As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable) Implements IRZX2.RZX2_OPEN_OBJECTS_GET_CreateTables

    I_T_FILTER = New dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable()

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable()

    C_T_PROPS = New dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable()

    E_T_NODES = New dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable()

  End Sub

  ''' <summary>
  ''' The import type is RSZW_IPAR_URLSETTable. As with the enqueue and dequeue forms, only that
  ''' table and the return code are passed.
  ''' </summary>
  Public Sub RZX2_IVIEW_SAVE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_URLSETTable) Implements IRZX2.RZX2_IVIEW_SAVE

    pFUGR.RZX2_IVIEW_SAVE(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' There is no export table to create, so this matches the plain RZX2_IVIEW_SAVE call.
  ''' </summary>
  Public Sub RZX2_IVIEW_SAVE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_URLSETTable) Implements IRZX2.RZX2_IVIEW_SAVE_CreateET

    pFUGR.RZX2_IVIEW_SAVE(E_SUBRC, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Only the import table needs allocating.
  ''' </summary>
  Public Sub RZX2_IVIEW_SAVE_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_URLSETTable) Implements IRZX2.RZX2_IVIEW_SAVE_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_URLSETTable()

  End Sub

  ''' <summary>
  ''' The proxy receives both export tables before I_T_PARAMS.
  ''' </summary>
  Public Sub RZX2_NODE_MANIPULATION(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RZX2_IPAR_NODE_PROPERTIESTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RZX2_EPAR_NODE_PROPERTIESTable, ByRef E_T_TREENODES As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable) Implements IRZX2.RZX2_NODE_MANIPULATION

    pFUGR.RZX2_NODE_MANIPULATION(E_SUBRC, E_T_PARAMS, E_T_TREENODES, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Replaces E_T_PARAMS and E_T_TREENODES, leaving I_T_PARAMS as supplied.
  ''' </summary>
  Public Sub RZX2_NODE_MANIPULATION_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RZX2_IPAR_NODE_PROPERTIESTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RZX2_EPAR_NODE_PROPERTIESTable, ByRef E_T_TREENODES As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable) Implements IRZX2.RZX2_NODE_MANIPULATION_CreateET

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RZX2_EPAR_NODE_PROPERTIESTable

    E_T_TREENODES = New dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable

    pFUGR.RZX2_NODE_MANIPULATION(E_SUBRC, E_T_PARAMS, E_T_TREENODES, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the node import table and both export tables.
  ''' </summary>
  Public Sub RZX2_NODE_MANIPULATION_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RZX2_IPAR_NODE_PROPERTIESTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RZX2_EPAR_NODE_PROPERTIESTable, ByRef E_T_TREENODES As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable) Implements IRZX2.RZX2_NODE_MANIPULATION_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RZX2_IPAR_NODE_PROPERTIESTable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RZX2_EPAR_NODE_PROPERTIESTable()

    E_T_TREENODES = New dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable()

  End Sub

  ''' <summary>
  ''' Four changing tables carry the item content from the caller: C_T_BLOBDATA, C_T_BLOBINFO,
  ''' C_T_ITEM and C_T_ITEMATTR. They go to the proxy ahead of E_T_PARAMS and I_T_PARAMS.
  ''' </summary>
  Public Sub RZX2_ITEM_SET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMSETTable, ByRef C_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef C_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef C_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMSETTable) Implements IRZX2.RZX2_ITEM_SET

    pFUGR.RZX2_ITEM_SET(E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_ITEM, C_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Only E_T_PARAMS is replaced. The changing tables keep the caller's content, which is what the
  ''' proxy receives.
  ''' </summary>
  Public Sub RZX2_ITEM_SET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMSETTable, ByRef C_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef C_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef C_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMSETTable) Implements IRZX2.RZX2_ITEM_SET_CreateET

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMSETTable

    pFUGR.RZX2_ITEM_SET(E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_ITEM, C_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates all six tables, so the four changing tables start empty and must be filled before
  ''' the plain call.
  ''' </summary>
  Public Sub RZX2_ITEM_SET_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMSETTable, ByRef C_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef C_T_ITEM As dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable, ByRef C_T_ITEMATTR As dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMSETTable) Implements IRZX2.RZX2_ITEM_SET_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_ITEMSETTable()

    C_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()

    C_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable()

    C_T_ITEM = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMTable()

    C_T_ITEMATTR = New dramevel.bi.et.Communication.RZX2.RSZW_ITEMATTRTable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_ITEMSETTable()

  End Sub

  ''' <summary>
  ''' Besides E_SUBRC, this form exchanges E_MAX_MESSAGE_TYPE and a BICS_PROV_T_MESSAGE table with
  ''' the proxy. The proxy order is message type, return code, message table, then I_T_PARAMS. The
  ''' import type is the same RSZW_IPAR_OBJENQUEUETable used by RZX2_OBJECT_ENQUEUE, so a table from
  ''' either CreateTables fits both.
  ''' </summary>
  Public Sub RZX2_BOBJ_ENQUEUE(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BOBJ_ENQUEUE

    pFUGR.RZX2_BOBJ_ENQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' E_T_MESSAGE is swapped for an empty table, so rows the caller's old table held are not part of
  ''' what it reads afterwards.
  ''' </summary>
  Public Sub RZX2_BOBJ_ENQUEUE_CreateET(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BOBJ_ENQUEUE_CreateET

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE

    pFUGR.RZX2_BOBJ_ENQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the import table and the message table only.
  ''' </summary>
  Public Sub RZX2_BOBJ_ENQUEUE_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BOBJ_ENQUEUE_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJENQUEUETable()

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE()

  End Sub

  ''' <summary>
  ''' Mirrors RZX2_BOBJ_ENQUEUE and shares the RSZW_IPAR_OBJDEQUEUETable import type with
  ''' RZX2_OBJECT_DEQUEUE.
  ''' </summary>
  Public Sub RZX2_BOBJ_DEQUEUE(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BOBJ_DEQUEUE

    pFUGR.RZX2_BOBJ_DEQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Only the message table is replaced before the call.
  ''' </summary>
  Public Sub RZX2_BOBJ_DEQUEUE_CreateET(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BOBJ_DEQUEUE_CreateET

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE

    pFUGR.RZX2_BOBJ_DEQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the dequeue import table and the message table.
  ''' </summary>
  Public Sub RZX2_BOBJ_DEQUEUE_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BOBJ_DEQUEUE_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OBJDEQUEUETable()

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE()

  End Sub

  ''' <summary>
  ''' I_DATA, I_S_PARAMS and C_S_HEAD are single values rather than tables. The proxy takes all
  ''' non-table arguments first (data, import structure, message type, export structure, return
  ''' code, head) and then the message, header text and text tables.
  ''' </summary>
  Public Sub RZX2_BITM_SET(ByRef I_DATA As String, ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJSET, ByRef C_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BITMHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef I_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BITM_SET

    ' I_DATA and E_MAX_MESSAGE_TYPE are both String, so exchanging them in this call would still
    ' compile; keep the order.
    pFUGR.RZX2_BITM_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)

  End Sub

  ''' <summary>
  ''' Allocates only E_T_MESSAGE. I_T_HEADTXT and I_T_TEXT are inputs and must already be filled.
  ''' </summary>
  Public Sub RZX2_BITM_SET_CreateET(ByRef I_DATA As String, ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJSET, ByRef C_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BITMHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef I_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BITM_SET_CreateET

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE

    pFUGR.RZX2_BITM_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)

  End Sub

  ''' <summary>
  ''' Covers tables only. The structures I_S_PARAMS and C_S_HEAD and the string I_DATA are not
  ''' parameters here and must be set by the caller.
  ''' </summary>
  Public Sub RZX2_BITM_SET_CreateTables(ByRef I_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef I_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BITM_SET_CreateTables

    I_T_HEADTXT = New dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable()

    I_T_TEXT = New dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable()

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE()

  End Sub

  ''' <summary>
  ''' All three tables are outputs. The only input is the structure I_S_PARAMS, passed first to the
  ''' proxy.
  ''' </summary>
  Public Sub RZX2_BITM_GET(ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BITMHEAD, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable) Implements IRZX2.RZX2_BITM_GET

    ' E_DATA and E_MAX_MESSAGE_TYPE are both String, so the compiler would not catch them being
    ' exchanged; E_SUBRC comes after both structures.
    pFUGR.RZX2_BITM_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)

  End Sub

  ''' <summary>
  ''' Allocates all three export tables, leaving the string and structure outputs to the proxy.
  ''' </summary>
  Public Sub RZX2_BITM_GET_CreateET(ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BITMHEAD, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable) Implements IRZX2.RZX2_BITM_GET_CreateET

    E_T_HEADTXT = New dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE

    E_T_TEXT = New dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable

    pFUGR.RZX2_BITM_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)

  End Sub

  ''' <summary>
  ''' This operation has no import table, so only the three export tables are created.
  ''' </summary>
  Public Sub RZX2_BITM_GET_CreateTables(ByRef E_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable) Implements IRZX2.RZX2_BITM_GET_CreateTables

    E_T_HEADTXT = New dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable()

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE()

    E_T_TEXT = New dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable()

  End Sub

  ''' <summary>
  ''' Mirrors RZX2_BITM_SET, but C_S_HEAD is RSDT_X_BTMPHEAD instead of RSDT_X_BITMHEAD, so the two
  ''' operations' head structures are not interchangeable. All other parameter types are shared.
  ''' </summary>
  Public Sub RZX2_BTMP_SET(ByRef I_DATA As String, ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJSET, ByRef C_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BTMPHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef I_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BTMP_SET

    ' Same argument order as RZX2_BITM_SET: non-table values first, then the message and the two
    ' import tables.
    pFUGR.RZX2_BTMP_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)

  End Sub

  ''' <summary>
  ''' Only E_T_MESSAGE is replaced; the header text and text tables remain the caller's input.
  ''' </summary>
  Public Sub RZX2_BTMP_SET_CreateET(ByRef I_DATA As String, ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJSET, ByRef C_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BTMPHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef I_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BTMP_SET_CreateET

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE

    pFUGR.RZX2_BTMP_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)

  End Sub

  ''' <summary>
  ''' Allocates the same three tables as RZX2_BITM_SET_CreateTables.
  ''' </summary>
  Public Sub RZX2_BTMP_SET_CreateTables(ByRef I_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef I_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_BTMP_SET_CreateTables

    I_T_HEADTXT = New dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable()

    I_T_TEXT = New dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable()

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE()

  End Sub

  ''' <summary>
  ''' Read counterpart of RZX2_BTMP_SET, returning an RSDT_X_BTMPHEAD head.
  ''' </summary>
  Public Sub RZX2_BTMP_GET(ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BTMPHEAD, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable) Implements IRZX2.RZX2_BTMP_GET

    ' Same ordering as RZX2_BITM_GET, with the same two String outputs adjacent.
    pFUGR.RZX2_BTMP_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)

  End Sub

  ''' <summary>
  ''' All three export tables are recreated before the call.
  ''' </summary>
  Public Sub RZX2_BTMP_GET_CreateET(ByRef I_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As dramevel.bi.et.Communication.RZX2.RSDT_X_BTMPHEAD, ByRef E_S_PARAMS As dramevel.bi.et.Communication.RZX2.RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable) Implements IRZX2.RZX2_BTMP_GET_CreateET

    E_T_HEADTXT = New dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE

    E_T_TEXT = New dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable

    pFUGR.RZX2_BTMP_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)

  End Sub

  ''' <summary>
  ''' No import table exists here either, so only export tables are allocated.
  ''' </summary>
  Public Sub RZX2_BTMP_GET_CreateTables(ByRef E_T_HEADTXT As dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable) Implements IRZX2.RZX2_BTMP_GET_CreateTables

    E_T_HEADTXT = New dramevel.bi.et.Communication.RZX2.RSDT_X_HEADTXTTable()

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE()

    E_T_TEXT = New dramevel.bi.et.Communication.RZX2.RSZW_X_TEMPLATETEXTTable()

  End Sub

  ''' <summary>
  ''' I_TEMPLATE is passed as a string alongside three changing tables. The proxy takes I_TEMPLATE
  ''' and E_SUBRC first, then the changing tables, E_T_PARAMS, and I_T_PARAMS last.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_SET(ByRef I_TEMPLATE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLSETTable, ByRef C_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef C_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLSETTable) Implements IRZX2.RZX2_TEMPLATE_SET

    pFUGR.RZX2_TEMPLATE_SET(I_TEMPLATE, E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_TEMPLATE, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Only E_T_PARAMS is replaced. The blob and template changing tables go to the proxy as the
  ''' caller filled them.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_SET_CreateET(ByRef I_TEMPLATE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLSETTable, ByRef C_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef C_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLSETTable) Implements IRZX2.RZX2_TEMPLATE_SET_CreateET

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLSETTable

    pFUGR.RZX2_TEMPLATE_SET(I_TEMPLATE, E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_TEMPLATE, E_T_PARAMS, I_T_PARAMS)

  End Sub

  ''' <summary>
  ''' Allocates the five tables; I_TEMPLATE, a string, is left to the caller.
  ''' </summary>
  Public Sub RZX2_TEMPLATE_SET_CreateTables(ByRef I_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLSETTable, ByRef C_T_BLOBDATA As dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable, ByRef C_T_TEMPLATE As dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable, ByRef E_T_PARAMS As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLSETTable) Implements IRZX2.RZX2_TEMPLATE_SET_CreateTables

    I_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_TMPLSETTable()

    C_T_BLOBDATA = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable()

    C_T_BLOBINFO = New dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable()

    C_T_TEMPLATE = New dramevel.bi.et.Communication.RZX2.RSZW_TEMPLATETable()

    E_T_PARAMS = New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_TMPLSETTable()

  End Sub

  ''' <summary>
  ''' Has no import parameters: nine String outputs E_DATA1 to E_DATA9 plus message type, return
  ''' code and message table, forwarded in signature order. Since all nine share one type, any
  ''' mix-up of their positions would compile.
  ''' </summary>
  Public Sub RZX2_MIG3X70_DATA_GET(ByRef E_DATA1 As String, ByRef E_DATA2 As String, ByRef E_DATA3 As String, ByRef E_DATA4 As String, ByRef E_DATA5 As String, ByRef E_DATA6 As String, ByRef E_DATA7 As String, ByRef E_DATA8 As String, ByRef E_DATA9 As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_MIG3X70_DATA_GET

    pFUGR.RZX2_MIG3X70_DATA_GET(E_DATA1, E_DATA2, E_DATA3, E_DATA4, E_DATA5, E_DATA6, E_DATA7, E_DATA8, E_DATA9, E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE)

  End Sub

  ''' <summary>
  ''' Only the message table is created; the nine strings are passed through unchanged.
  ''' </summary>
  Public Sub RZX2_MIG3X70_DATA_GET_CreateET(ByRef E_DATA1 As String, ByRef E_DATA2 As String, ByRef E_DATA3 As String, ByRef E_DATA4 As String, ByRef E_DATA5 As String, ByRef E_DATA6 As String, ByRef E_DATA7 As String, ByRef E_DATA8 As String, ByRef E_DATA9 As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_MIG3X70_DATA_GET_CreateET

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE

    pFUGR.RZX2_MIG3X70_DATA_GET(E_DATA1, E_DATA2, E_DATA3, E_DATA4, E_DATA5, E_DATA6, E_DATA7, E_DATA8, E_DATA9, E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE)

  End Sub

  ''' <summary>
  ''' The message table is the operation's only table, so it is the sole allocation.
  ''' </summary>
  Public Sub RZX2_MIG3X70_DATA_GET_CreateTables(ByRef E_T_MESSAGE As dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE) Implements IRZX2.RZX2_MIG3X70_DATA_GET_CreateTables

    E_T_MESSAGE = New dramevel.bi.et.Communication.RZX2.BICS_PROV_T_MESSAGE()

  End Sub

End Class
