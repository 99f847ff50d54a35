' Exposes the RZX2 remote functions by forwarding each call to the single BExGeneratedRZX2
' instance held in pFUGR. The class is compiled only when the RemoteClient symbol is defined. The
' SAPConnection setter is the only code here that assigns pFUGR.Connection, so callers set it
' before any remote call. Each RZX2_ function comes as a group of three members: a plain overload
' that passes the caller's tables straight through, a _CreateET variant that first replaces the
' export tables with new empty ones, and a _CreateTables variant that only allocates tables. Every
' argument is ByRef, so whatever pFUGR writes comes back in the caller's variables.
Option Strict On
#If RemoteClient Then

Imports Microsoft.VisualBasic
Imports System
Imports dramevel.bi.et.Communication.RZX2

''' <summary>
''' Keeps no state besides the connection pair below. Every remote method body is either table
''' allocation or one forwarding call to pFUGR, so behaviour and errors come from pFUGR.
''' </summary>
Public Class RZX2rfc
    Implements IRZX2

    ''' <summary>
    ''' Created with the instance and never replaced, so all calls on one RZX2rfc object share this
    ''' one pFUGR and whatever connection was last pushed into it.
    ''' </summary>
    Private pFUGR As New BExGeneratedRZX2
    ''' <summary>
    ''' Holds the wrapper object handed in through SAPConnection; only its inner Connection is
    ''' passed on to pFUGR.
    ''' </summary>
    Private pConnection As BExSAPConnection

    ''' <summary>
    ''' Implements IRZX2.SAPConnection. The getter returns the wrapper as stored, while the setter
    ''' also keeps pFUGR.Connection in step with it.
    ''' </summary>
    Public Property SAPConnection() As BExSAPConnection Implements IRZX2.SAPConnection

        Get
            Return Me.pConnection
        End Get

        Set(ByVal Value As BExSAPConnection)

            ' The wrapper is stored first because the Else branch reads the inner connection back
            ' through Me.pConnection.
            Me.pConnection = Value

            ' Setting Nothing also clears pFUGR.Connection instead of leaving the old connection
            ' in place. It also avoids reading .Connection from a null reference, which would
            ' throw NullReferenceException.
            If Value Is Nothing Then
                Me.pFUGR.Connection = Nothing
            Else
                ' pFUGR receives the inner connection, not the wrapper. Replacing the wrapper's
                ' inner connection later is therefore not seen by pFUGR until SAPConnection is
                ' assigned again.
                Me.pFUGR.Connection = Me.pConnection.Connection
            End If

        End Set

    End Property

#Region "RZX2_3_Creator.xlt"

    '******************************************************************************************************************************************************************************
    'NEW IMPLEMENTATION - creator lite - for 3.x BW Excel AddOn's,
    '******************************************************************************************************************************************************************************
    Public Sub CopyContent_RSZW_BLOBINFO(ByVal iSrc As RSZW_BLOBINFO, ByVal eTgt As RSZW_BLOBINFO)
        ' Copies BLOBID, BLOBLEN and CHARTTYPE from iSrc onto the existing eTgt. Any other field
        ' of eTgt is left as it was, and no new object is created.
        eTgt.BLOBID = iSrc.BLOBID
        eTgt.BLOBLEN = iSrc.BLOBLEN
        eTgt.CHARTTYPE = iSrc.CHARTTYPE
    End Sub

    ''' <summary>
    ''' Copies only the LINE field from iSrc onto eTgt.
    ''' </summary>
    Public Sub CopyContent_RSZW_BLOBDATA(ByVal iSrc As RSZW_BLOBDATA, ByVal eTgt As RSZW_BLOBDATA)
        eTgt.LINE = iSrc.LINE
    End Sub

    ''' <summary>
    ''' Passes its six arguments to RZX2_OPEN_OBJECTS_GET in the order it receives them. Results
    ''' appear in ctProps, etNodes, etParams and eSubrc.
    ''' </summary>
    Public Overloads Sub OpenObjectsGet(ByRef eSubrc As Integer, ByRef ctProps As RSZW_PROPERTIESTable, ByRef etNodes As RSZW_TREENODESTable, ByRef etParams As RSZW_EPAR_OOBJGETTable, ByRef itFilter As RSZW_FILTERTable, ByRef itParams As RSZW_IPAR_OOBJGETTable)

        If Me.pFUGR.Connection Is Nothing Then

        End If

        Me.pFUGR.RZX2_OPEN_OBJECTS_GET(eSubrc, ctProps, etNodes, etParams, itFilter, itParams)

    End Sub

    ''' <summary>
    ''' Same forwarding as RZX2_TREE_DELETE_RFC below, with a shorter name; eSubrc receives the
    ''' return code.
    ''' </summary>
    Public Overloads Sub TreeDeleteRFC(ByRef eSubrc As Integer, ByRef itParams As RSZW_IPAR_OBJ_DELETETable)
        Me.pFUGR.RZX2_TREE_DELETE_RFC(eSubrc, itParams)
    End Sub

    ''' <summary>
    ''' Takes the import table second but passes it last to pFUGR, after the two export tables. Keep
    ''' this mapping when editing: the table types differ, so Option Strict rejects a swap here.
    ''' </summary>
    Public Sub ObjectDelete(ByRef eSubrc As Integer, ByRef itParams As RSZW_IPAR_OBJDELETETable, ByRef etParams As RSZW_EPAR_OBJDELETETable, ByRef etUsedBy As RSZW_USELISTTable)
        Me.pFUGR.RZX2_OBJECT_DELETE(eSubrc, etParams, etUsedBy, itParams)
    End Sub

    ''' <summary>
    ''' Reorders arguments for pFUGR: the export tables etParams and etTreeNodes go before the
    ''' import table itParams.
    ''' </summary>
    Public Sub NodeManipulation(ByRef eSubrc As Integer, ByRef itParams As RZX2_IPAR_NODE_PROPERTIESTable, ByRef etParams As RZX2_EPAR_NODE_PROPERTIESTable, ByRef etTreeNodes As RSZW_TREENODESTable)
        Me.pFUGR.RZX2_NODE_MANIPULATION(eSubrc, etParams, etTreeNodes, itParams)
    End Sub

    ''' <summary>
    ''' Passes the export table before the import table, the reverse of its own parameter order.
    ''' </summary>
    Public Sub ObjectSaveCheck(ByRef eSubrc As Integer, ByRef itParams As RSZW_IPAR_OBJSAVECHKTable, ByRef etParams As RSZW_EPAR_OBJSAVECHKTable)
        Me.pFUGR.RZX2_OBJECT_SAVE_CHECK(eSubrc, etParams, itParams)
    End Sub

    ''' <summary>
    ''' Instance-level route to the shared Prepare, for callers that only hold an RZX2rfc object.
    ''' </summary>
    Public Sub InitPrepare()
        Prepare()
    End Sub

    ''' <summary>
    ''' Creates a local RSZW_X_TEMPLATETEXTTable and clears it. Being Shared, it touches neither
    ''' pFUGR nor the connection, so it runs even before SAPConnection is set.
    ''' </summary>
    Public Shared Sub Prepare()
        Dim x As New RSZW_X_TEMPLATETEXTTable
        x.Clear()
    End Sub

    ''' <summary>
    ''' Forwards the enqueue call; only E_SUBRC is returned, so the outcome is read from it alone.
    ''' </summary>
    Public Overloads Sub RZX2_OBJECT_ENQUEUE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJENQUEUETable)
        pFUGR.RZX2_OBJECT_ENQUEUE(E_SUBRC, I_T_PARAMS)
    End Sub


    ''' <summary>
    ''' Has no export table to reset, so it makes the same pFUGR call as the plain overload.
    ''' </summary>
    Public Sub RZX2_OBJECT_ENQUEUE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJENQUEUETable)


        pFUGR.RZX2_OBJECT_ENQUEUE(E_SUBRC, I_T_PARAMS)

    End Sub

    ''' <summary>
    ''' Replaces the caller's variable with a new empty import table; whatever the variable held
    ''' before is no longer referenced by it.
    ''' </summary>
    Public Sub RZX2_OBJECT_ENQUEUE_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_OBJENQUEUETable)

        I_T_PARAMS = New RSZW_IPAR_OBJENQUEUETable()

    End Sub

    ''' <summary>
    ''' The import table comes first here but last in the pFUGR call, which takes the five export
    ''' tables before it.
    ''' </summary>
    Public Overloads Sub RZX2_ITEM_GET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_ITEMGETTable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEM As RSZW_ITEMTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_PARAMS As RSZW_EPAR_ITEMGETTable)
        pFUGR.RZX2_ITEM_GET(E_SUBRC, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Gives the caller five new empty export tables before the call. Rows from an earlier call
    ''' therefore cannot mix with new results, and references the caller kept to the old tables no
    ''' longer match its variables. I_T_PARAMS is passed unchanged.
    ''' </summary>
    Public Sub RZX2_ITEM_GET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_ITEMGETTable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEM As RSZW_ITEMTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_PARAMS As RSZW_EPAR_ITEMGETTable)


        E_T_BLOBDATA = New RSZW_BLOBDATATable()
        E_T_BLOBINFO = New RSZW_BLOBINFOTable()
        E_T_ITEM = New RSZW_ITEMTable()
        E_T_ITEMATTR = New RSZW_ITEMATTRTable()
        E_T_PARAMS = New RSZW_EPAR_ITEMGETTable()

        ' Same argument order as the plain overload, so both variants reach pFUGR identically once
        ' the tables are reset.
        pFUGR.RZX2_ITEM_GET(E_SUBRC, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates the import table and all five export tables without calling pFUGR. Callers can
    ''' then fill I_T_PARAMS and pass the whole set to either overload.
    ''' </summary>
    Public Sub RZX2_ITEM_GET_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_ITEMGETTable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEM As RSZW_ITEMTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_PARAMS As RSZW_EPAR_ITEMGETTable)

        I_T_PARAMS = New RSZW_IPAR_ITEMGETTable()

        E_T_BLOBDATA = New RSZW_BLOBDATATable()
        E_T_BLOBINFO = New RSZW_BLOBINFOTable()
        E_T_ITEM = New RSZW_ITEMTable()
        E_T_ITEMATTR = New RSZW_ITEMATTRTable()
        E_T_PARAMS = New RSZW_EPAR_ITEMGETTable()
    End Sub

    ''' <summary>
    ''' E_T_BLOBDATA and E_T_ITEMBLOBDATA share RSZW_BLOBDATATable, and E_T_BLOBINFO and
    ''' E_T_ITEMBLOBINFO share RSZW_BLOBINFOTable. A swap in this positional call would still
    ''' compile, so each pair must stay in place.
    ''' </summary>
    Public Overloads Sub RZX2_TEMPLATE_GET(ByRef E_SUBRC As Integer, ByRef E_TEMPLATE As String, ByRef I_T_PARAMS As RSZW_IPAR_TMPLGETTable, ByRef C_T_TEMPLATE As RSZW_TEMPLATETable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEM As RSZW_ITEMTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLGETTable)
        pFUGR.RZX2_TEMPLATE_GET(E_SUBRC, E_TEMPLATE, C_T_TEMPLATE, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Resets only the seven export tables. C_T_TEMPLATE is a changing table passed in both
    ''' directions, and E_TEMPLATE is a string, so both keep the caller's values going into the
    ''' call.
    ''' </summary>
    Public Sub RZX2_TEMPLATE_GET_CreateET(ByRef E_SUBRC As Integer, ByRef E_TEMPLATE As String, ByRef I_T_PARAMS As RSZW_IPAR_TMPLGETTable, ByRef C_T_TEMPLATE As RSZW_TEMPLATETable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEM As RSZW_ITEMTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLGETTable)


        E_T_BLOBDATA = New RSZW_BLOBDATATable()
        E_T_BLOBINFO = New RSZW_BLOBINFOTable()
        E_T_ITEM = New RSZW_ITEMTable()
        E_T_ITEMATTR = New RSZW_ITEMATTRTable()
        E_T_ITEMBLOBDATA = New RSZW_BLOBDATATable()
        E_T_ITEMBLOBINFO = New RSZW_BLOBINFOTable()
        E_T_PARAMS = New RSZW_EPAR_TMPLGETTable()

        ' Argument order matches the plain overload exactly; only the table reset above differs.
        pFUGR.RZX2_TEMPLATE_GET(E_SUBRC, E_TEMPLATE, C_T_TEMPLATE, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEM, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Unlike the CreateET variant, this also replaces C_T_TEMPLATE and I_T_PARAMS, so any content
    ''' the caller had in them is dropped.
    ''' </summary>
    Public Sub RZX2_TEMPLATE_GET_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_TMPLGETTable, ByRef C_T_TEMPLATE As RSZW_TEMPLATETable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEM As RSZW_ITEMTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLGETTable)

        I_T_PARAMS = New RSZW_IPAR_TMPLGETTable()

        C_T_TEMPLATE = New RSZW_TEMPLATETable()

        E_T_BLOBDATA = New RSZW_BLOBDATATable()
        E_T_BLOBINFO = New RSZW_BLOBINFOTable()
        E_T_ITEM = New RSZW_ITEMTable()
        E_T_ITEMATTR = New RSZW_ITEMATTRTable()
        E_T_ITEMBLOBDATA = New RSZW_BLOBDATATable()
        E_T_ITEMBLOBINFO = New RSZW_BLOBINFOTable()
        E_T_PARAMS = New RSZW_EPAR_TMPLGETTable()
    End Sub

    ''' <summary>
    ''' Forwards the dequeue call; E_SUBRC is the only result.
    ''' </summary>
    Public Overloads Sub RZX2_OBJECT_DEQUEUE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJDEQUEUETable)
        pFUGR.RZX2_OBJECT_DEQUEUE(E_SUBRC, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' No export table exists for dequeue, so this matches the plain overload.
    ''' </summary>
    Public Sub RZX2_OBJECT_DEQUEUE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJDEQUEUETable)


        pFUGR.RZX2_OBJECT_DEQUEUE(E_SUBRC, I_T_PARAMS)

    End Sub

    ''' <summary>
    ''' Only the import table is allocated; E_SUBRC needs no allocation.
    ''' </summary>
    Public Sub RZX2_OBJECT_DEQUEUE_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_OBJDEQUEUETable)

        I_T_PARAMS = New RSZW_IPAR_OBJDEQUEUETable()

    End Sub


    ''' <summary>
    ''' The wrapper lists I_T_PARAMS before E_T_LIST, while pFUGR takes E_T_LIST first.
    ''' </summary>
    Public Overloads Sub RZX2_GET_STYLESHEETS(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_STYLESHTable, ByRef E_T_LIST As W3HTMLTable)
        pFUGR.RZX2_GET_STYLESHEETS(E_SUBRC, E_T_LIST, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' E_T_LIST is replaced with an empty W3HTMLTable, so the list from an earlier call is not
    ''' carried over.
    ''' </summary>
    Public Sub RZX2_GET_STYLESHEETS_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_STYLESHTable, ByRef E_T_LIST As W3HTMLTable)


        E_T_LIST = New W3HTMLTable()

        pFUGR.RZX2_GET_STYLESHEETS(E_SUBRC, E_T_LIST, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates both tables without any remote call.
    ''' </summary>
    Public Sub RZX2_GET_STYLESHEETS_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_STYLESHTable, ByRef E_T_LIST As W3HTMLTable)

        I_T_PARAMS = New RSZW_IPAR_STYLESHTable()

        E_T_LIST = New W3HTMLTable()
    End Sub

    ''' <summary>
    ''' Swaps the table order for pFUGR, which takes the export table before the import table.
    ''' </summary>
    Public Overloads Sub RZX2_HTML_ESCAPE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_ESCAPETable, ByRef E_T_PARAMS As RSZW_EPAR_ESCAPETable)
        pFUGR.RZX2_HTML_ESCAPE(E_SUBRC, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Only E_T_PARAMS is reset; I_T_PARAMS keeps the caller's rows.
    ''' </summary>
    Public Sub RZX2_HTML_ESCAPE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_ESCAPETable, ByRef E_T_PARAMS As RSZW_EPAR_ESCAPETable)


        E_T_PARAMS = New RSZW_EPAR_ESCAPETable()

        pFUGR.RZX2_HTML_ESCAPE(E_SUBRC, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates both tables without calling pFUGR.
    ''' </summary>
    Public Sub RZX2_HTML_ESCAPE_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_ESCAPETable, ByRef E_T_PARAMS As RSZW_EPAR_ESCAPETable)

        I_T_PARAMS = New RSZW_IPAR_ESCAPETable()

        E_T_PARAMS = New RSZW_EPAR_ESCAPETable()
    End Sub

    ''' <summary>
    ''' Same pFUGR call as ObjectDelete above; both names reach RZX2_OBJECT_DELETE with identical
    ''' argument mapping.
    ''' </summary>
    Public Overloads Sub RZX2_OBJECT_DELETE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJDELETETable, ByRef E_T_PARAMS As RSZW_EPAR_OBJDELETETable, ByRef E_T_USEDBY As RSZW_USELISTTable)
        pFUGR.RZX2_OBJECT_DELETE(E_SUBRC, E_T_PARAMS, E_T_USEDBY, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' E_T_PARAMS and E_T_USEDBY are replaced with new tables before the call, so results from an
    ''' earlier delete are not mixed in.
    ''' </summary>
    Public Sub RZX2_OBJECT_DELETE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJDELETETable, ByRef E_T_PARAMS As RSZW_EPAR_OBJDELETETable, ByRef E_T_USEDBY As RSZW_USELISTTable)


        E_T_PARAMS = New RSZW_EPAR_OBJDELETETable()

        E_T_USEDBY = New RSZW_USELISTTable()

        pFUGR.RZX2_OBJECT_DELETE(E_SUBRC, E_T_PARAMS, E_T_USEDBY, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates the import table and both export tables; no remote call is made.
    ''' </summary>
    Public Sub RZX2_OBJECT_DELETE_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_OBJDELETETable, ByRef E_T_PARAMS As RSZW_EPAR_OBJDELETETable, ByRef E_T_USEDBY As RSZW_USELISTTable)

        I_T_PARAMS = New RSZW_IPAR_OBJDELETETable()

        E_T_PARAMS = New RSZW_EPAR_OBJDELETETable()

        E_T_USEDBY = New RSZW_USELISTTable()
    End Sub

    ''' <summary>
    ''' pFUGR takes the two changing tables first, then the export tables, with the import table
    ''' last. E_T_BLOBDATA and E_T_ITEMBLOBDATA share a type, as do the two BLOBINFO tables, so a
    ''' swap would compile unnoticed.
    ''' </summary>
    Public Overloads Sub RZX2_TEMPLATE_INFO_GET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_TMPLINFOGETTable, ByRef C_T_ITEM As RSZW_ITEMTable, ByRef C_T_QUERYVIEW As RSZW_QUERYVIEWTable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLINFOGETTable, ByRef E_T_TEMPLATE As RSZW_TEMPLATETable)
        pFUGR.RZX2_TEMPLATE_INFO_GET(E_SUBRC, C_T_ITEM, C_T_QUERYVIEW, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, E_T_TEMPLATE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Replaces the seven export tables but leaves C_T_ITEM and C_T_QUERYVIEW as passed in, since
    ''' those carry data in both directions.
    ''' </summary>
    Public Sub RZX2_TEMPLATE_INFO_GET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_TMPLINFOGETTable, ByRef C_T_ITEM As RSZW_ITEMTable, ByRef C_T_QUERYVIEW As RSZW_QUERYVIEWTable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLINFOGETTable, ByRef E_T_TEMPLATE As RSZW_TEMPLATETable)


        E_T_BLOBDATA = New RSZW_BLOBDATATable()

        E_T_BLOBINFO = New RSZW_BLOBINFOTable()

        E_T_ITEMATTR = New RSZW_ITEMATTRTable()

        E_T_ITEMBLOBDATA = New RSZW_BLOBDATATable()

        E_T_ITEMBLOBINFO = New RSZW_BLOBINFOTable()

        E_T_PARAMS = New RSZW_EPAR_TMPLINFOGETTable()

        E_T_TEMPLATE = New RSZW_TEMPLATETable()

        ' Argument order is the same as the plain overload's call.
        pFUGR.RZX2_TEMPLATE_INFO_GET(E_SUBRC, C_T_ITEM, C_T_QUERYVIEW, E_T_BLOBDATA, E_T_BLOBINFO, E_T_ITEMATTR, E_T_ITEMBLOBDATA, E_T_ITEMBLOBINFO, E_T_PARAMS, E_T_TEMPLATE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Also allocates C_T_ITEM and C_T_QUERYVIEW, which the CreateET variant leaves alone. Calling
    ''' this after filling them erases their rows.
    ''' </summary>
    Public Sub RZX2_TEMPLATE_INFO_GET_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_TMPLINFOGETTable, ByRef C_T_ITEM As RSZW_ITEMTable, ByRef C_T_QUERYVIEW As RSZW_QUERYVIEWTable, ByRef E_T_BLOBDATA As RSZW_BLOBDATATable, ByRef E_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_ITEMBLOBDATA As RSZW_BLOBDATATable, ByRef E_T_ITEMBLOBINFO As RSZW_BLOBINFOTable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLINFOGETTable, ByRef E_T_TEMPLATE As RSZW_TEMPLATETable)

        I_T_PARAMS = New RSZW_IPAR_TMPLINFOGETTable()

        C_T_ITEM = New RSZW_ITEMTable()

        C_T_QUERYVIEW = New RSZW_QUERYVIEWTable()

        E_T_BLOBDATA = New RSZW_BLOBDATATable()

        E_T_BLOBINFO = New RSZW_BLOBINFOTable()

        E_T_ITEMATTR = New RSZW_ITEMATTRTable()

        E_T_ITEMBLOBDATA = New RSZW_BLOBDATATable()

        E_T_ITEMBLOBINFO = New RSZW_BLOBINFOTable()

        E_T_PARAMS = New RSZW_EPAR_TMPLINFOGETTable()

        E_T_TEMPLATE = New RSZW_TEMPLATETable()
    End Sub


    ''' <summary>
    ''' Forwards to pFUGR with the caller's arguments; TreeDeleteRFC above makes the same call.
    ''' </summary>
    Public Overloads Sub RZX2_TREE_DELETE_RFC(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJ_DELETETable)
        pFUGR.RZX2_TREE_DELETE_RFC(E_SUBRC, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' No export table exists here, so this is the same call as the plain overload.
    ''' </summary>
    Public Sub RZX2_TREE_DELETE_RFC_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJ_DELETETable)


        pFUGR.RZX2_TREE_DELETE_RFC(E_SUBRC, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates only the import table.
    ''' </summary>
    Public Sub RZX2_TREE_DELETE_RFC_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_OBJ_DELETETable)

        I_T_PARAMS = New RSZW_IPAR_OBJ_DELETETable()

    End Sub

    ''' <summary>
    ''' Same pFUGR call as ObjectSaveCheck above, with the export table passed before the import
    ''' table.
    ''' </summary>
    Public Overloads Sub RZX2_OBJECT_SAVE_CHECK(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJSAVECHKTable, ByRef E_T_PARAMS As RSZW_EPAR_OBJSAVECHKTable)
        pFUGR.RZX2_OBJECT_SAVE_CHECK(E_SUBRC, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Resets E_T_PARAMS so the check results contain only rows from this call.
    ''' </summary>
    Public Sub RZX2_OBJECT_SAVE_CHECK_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJSAVECHKTable, ByRef E_T_PARAMS As RSZW_EPAR_OBJSAVECHKTable)


        E_T_PARAMS = New RSZW_EPAR_OBJSAVECHKTable()

        pFUGR.RZX2_OBJECT_SAVE_CHECK(E_SUBRC, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates both tables without calling pFUGR.
    ''' </summary>
    Public Sub RZX2_OBJECT_SAVE_CHECK_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_OBJSAVECHKTable, ByRef E_T_PARAMS As RSZW_EPAR_OBJSAVECHKTable)

        I_T_PARAMS = New RSZW_IPAR_OBJSAVECHKTable()

        E_T_PARAMS = New RSZW_EPAR_OBJSAVECHKTable()
    End Sub

    ''' <summary>
    ''' Reaches the same pFUGR method as OpenObjectsGet but takes the two import tables first. For
    ''' example, I_T_FILTER, the second argument here, becomes the fifth in the pFUGR call.
    ''' </summary>
    Public Overloads Sub RZX2_OPEN_OBJECTS_GET(ByRef E_SUBRC As Integer, ByRef I_T_FILTER As RSZW_FILTERTable, ByRef I_T_PARAMS As RSZW_IPAR_OOBJGETTable, ByRef C_T_PROPS As RSZW_PROPERTIESTable, ByRef E_T_NODES As RSZW_TREENODESTable, ByRef E_T_PARAMS As RSZW_EPAR_OOBJGETTable)
        pFUGR.RZX2_OPEN_OBJECTS_GET(E_SUBRC, C_T_PROPS, E_T_NODES, E_T_PARAMS, I_T_FILTER, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Resets E_T_NODES and E_T_PARAMS only; C_T_PROPS is a changing table and keeps the caller's
    ''' contents.
    ''' </summary>
    Public Sub RZX2_OPEN_OBJECTS_GET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_FILTER As RSZW_FILTERTable, ByRef I_T_PARAMS As RSZW_IPAR_OOBJGETTable, ByRef C_T_PROPS As RSZW_PROPERTIESTable, ByRef E_T_NODES As RSZW_TREENODESTable, ByRef E_T_PARAMS As RSZW_EPAR_OOBJGETTable)


        E_T_NODES = New RSZW_TREENODESTable()

        E_T_PARAMS = New RSZW_EPAR_OOBJGETTable()

        pFUGR.RZX2_OPEN_OBJECTS_GET(E_SUBRC, C_T_PROPS, E_T_NODES, E_T_PARAMS, I_T_FILTER, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates all five tables, including the changing table C_T_PROPS.
    ''' </summary>
    Public Sub RZX2_OPEN_OBJECTS_GET_CreateTables(ByRef I_T_FILTER As RSZW_FILTERTable, ByRef I_T_PARAMS As RSZW_IPAR_OOBJGETTable, ByRef C_T_PROPS As RSZW_PROPERTIESTable, ByRef E_T_NODES As RSZW_TREENODESTable, ByRef E_T_PARAMS As RSZW_EPAR_OOBJGETTable)

        I_T_FILTER = New RSZW_FILTERTable()

        I_T_PARAMS = New RSZW_IPAR_OOBJGETTable()

        C_T_PROPS = New RSZW_PROPERTIESTable()

        E_T_NODES = New RSZW_TREENODESTable()

        E_T_PARAMS = New RSZW_EPAR_OOBJGETTable()
    End Sub

    ''' <summary>
    ''' Forwards the save call; only E_SUBRC is returned.
    ''' </summary>
    Public Overloads Sub RZX2_IVIEW_SAVE(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_URLSETTable)
        pFUGR.RZX2_IVIEW_SAVE(E_SUBRC, I_T_PARAMS)
    End Sub


    ''' <summary>
    ''' No export table exists, so this repeats the plain overload's call.
    ''' </summary>
    Public Sub RZX2_IVIEW_SAVE_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_URLSETTable)

        pFUGR.RZX2_IVIEW_SAVE(E_SUBRC, I_T_PARAMS)

    End Sub

    ''' <summary>
    ''' Allocates only the import table.
    ''' </summary>
    Public Sub RZX2_IVIEW_SAVE_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_URLSETTable)

        I_T_PARAMS = New RSZW_IPAR_URLSETTable()

    End Sub

    ''' <summary>
    ''' Same pFUGR call as NodeManipulation above: export tables first, import table last.
    ''' </summary>
    Public Overloads Sub RZX2_NODE_MANIPULATION(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RZX2_IPAR_NODE_PROPERTIESTable, ByRef E_T_PARAMS As RZX2_EPAR_NODE_PROPERTIESTable, ByRef E_T_TREENODES As RSZW_TREENODESTable)
        pFUGR.RZX2_NODE_MANIPULATION(E_SUBRC, E_T_PARAMS, E_T_TREENODES, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Both export tables are replaced before the call, so tree nodes from an earlier call cannot
    ''' remain in E_T_TREENODES.
    ''' </summary>
    Public Sub RZX2_NODE_MANIPULATION_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RZX2_IPAR_NODE_PROPERTIESTable, ByRef E_T_PARAMS As RZX2_EPAR_NODE_PROPERTIESTable, ByRef E_T_TREENODES As RSZW_TREENODESTable)


        E_T_PARAMS = New RZX2_EPAR_NODE_PROPERTIESTable()

        E_T_TREENODES = New RSZW_TREENODESTable()

        pFUGR.RZX2_NODE_MANIPULATION(E_SUBRC, E_T_PARAMS, E_T_TREENODES, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates the import table and both export tables.
    ''' </summary>
    Public Sub RZX2_NODE_MANIPULATION_CreateTables(ByRef I_T_PARAMS As RZX2_IPAR_NODE_PROPERTIESTable, ByRef E_T_PARAMS As RZX2_EPAR_NODE_PROPERTIESTable, ByRef E_T_TREENODES As RSZW_TREENODESTable)

        I_T_PARAMS = New RZX2_IPAR_NODE_PROPERTIESTable()

        E_T_PARAMS = New RZX2_EPAR_NODE_PROPERTIESTable()

        E_T_TREENODES = New RSZW_TREENODESTable()
    End Sub

    ''' <summary>
    ''' The four C_T_ tables are passed by reference in both directions; pFUGR takes them first and
    ''' the import table last.
    ''' </summary>
    Public Overloads Sub RZX2_ITEM_SET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_ITEMSETTable, ByRef C_T_BLOBDATA As RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef C_T_ITEM As RSZW_ITEMTable, ByRef C_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_PARAMS As RSZW_EPAR_ITEMSETTable)
        pFUGR.RZX2_ITEM_SET(E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_ITEM, C_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Only E_T_PARAMS is reset, because the four C_T_ tables carry the caller's data into the
    ''' call.
    ''' </summary>
    Public Sub RZX2_ITEM_SET_CreateET(ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_ITEMSETTable, ByRef C_T_BLOBDATA As RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef C_T_ITEM As RSZW_ITEMTable, ByRef C_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_PARAMS As RSZW_EPAR_ITEMSETTable)


        E_T_PARAMS = New RSZW_EPAR_ITEMSETTable()

        pFUGR.RZX2_ITEM_SET(E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_ITEM, C_T_ITEMATTR, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates the import table, the four changing tables and the export table, replacing
    ''' anything the caller held in those variables.
    ''' </summary>
    Public Sub RZX2_ITEM_SET_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_ITEMSETTable, ByRef C_T_BLOBDATA As RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef C_T_ITEM As RSZW_ITEMTable, ByRef C_T_ITEMATTR As RSZW_ITEMATTRTable, ByRef E_T_PARAMS As RSZW_EPAR_ITEMSETTable)

        I_T_PARAMS = New RSZW_IPAR_ITEMSETTable()

        C_T_BLOBDATA = New RSZW_BLOBDATATable()

        C_T_BLOBINFO = New RSZW_BLOBINFOTable()

        C_T_ITEM = New RSZW_ITEMTable()

        C_T_ITEMATTR = New RSZW_ITEMATTRTable()

        E_T_PARAMS = New RSZW_EPAR_ITEMSETTable()
    End Sub

    ''' <summary>
    ''' Takes the same import table type as RZX2_OBJECT_ENQUEUE but also returns E_MAX_MESSAGE_TYPE
    ''' and a message table. pFUGR takes the message table before the import table.
    ''' </summary>
    Public Overloads Sub RZX2_BOBJ_ENQUEUE(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJENQUEUETable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)
        pFUGR.RZX2_BOBJ_ENQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Resets the message table only; the string and integer outputs are plain ByRef values that
    ''' pFUGR overwrites.
    ''' </summary>
    Public Sub RZX2_BOBJ_ENQUEUE_CreateET(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJENQUEUETable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)


        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        pFUGR.RZX2_BOBJ_ENQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates the import table and the message table.
    ''' </summary>
    Public Sub RZX2_BOBJ_ENQUEUE_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_OBJENQUEUETable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)

        I_T_PARAMS = New RSZW_IPAR_OBJENQUEUETable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()
    End Sub


    ''' <summary>
    ''' Mirrors RZX2_BOBJ_ENQUEUE with the dequeue import table; the argument order for pFUGR
    ''' follows the same pattern.
    ''' </summary>
    Public Overloads Sub RZX2_BOBJ_DEQUEUE(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJDEQUEUETable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)
        pFUGR.RZX2_BOBJ_DEQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Resets the message table before the call.
    ''' </summary>
    Public Sub RZX2_BOBJ_DEQUEUE_CreateET(ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_OBJDEQUEUETable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)


        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        pFUGR.RZX2_BOBJ_DEQUEUE(E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates the import table and the message table.
    ''' </summary>
    Public Sub RZX2_BOBJ_DEQUEUE_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_OBJDEQUEUETable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)

        I_T_PARAMS = New RSZW_IPAR_OBJDEQUEUETable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()
    End Sub


    ''' <summary>
    ''' pFUGR receives the arguments in another order: I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE,
    ''' E_S_PARAMS, E_SUBRC, C_S_HEAD, then the tables. I_DATA and E_MAX_MESSAGE_TYPE are both
    ''' String, so swapping them would compile.
    ''' </summary>
    Public Overloads Sub RZX2_BITM_SET(ByRef I_DATA As String, ByRef I_S_PARAMS As RSDT_IPAR_OBJSET, ByRef C_S_HEAD As RSDT_X_BITMHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef I_T_TEXT As RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)

        Me.pFUGR.RZX2_BITM_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)

    End Sub

    ''' <summary>
    ''' Resets only E_T_MESSAGE. The import text tables, C_S_HEAD and the structure parameters are
    ''' passed as the caller supplied them.
    ''' </summary>
    Public Sub RZX2_BITM_SET_CreateET(ByRef I_DATA As String, ByRef I_S_PARAMS As RSDT_IPAR_OBJSET, ByRef C_S_HEAD As RSDT_X_BITMHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef I_T_TEXT As RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)


        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        pFUGR.RZX2_BITM_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)
    End Sub

    ''' <summary>
    ''' Allocates only the three tables; the structures I_S_PARAMS, C_S_HEAD and E_S_PARAMS are not
    ''' created here.
    ''' </summary>
    Public Sub RZX2_BITM_SET_CreateTables(ByRef I_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef I_T_TEXT As RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)


        I_T_HEADTXT = New RSDT_X_HEADTXTTable()

        I_T_TEXT = New RSZW_X_TEMPLATETEXTTable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()
    End Sub

    ''' <summary>
    ''' pFUGR places E_S_HEAD before E_S_PARAMS and E_SUBRC after them, unlike this parameter list.
    ''' E_DATA and E_MAX_MESSAGE_TYPE share the String type, so their positions must not be
    ''' exchanged.
    ''' </summary>
    Public Overloads Sub RZX2_BITM_GET(ByRef I_S_PARAMS As RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As RSDT_X_BITMHEAD, ByRef E_S_PARAMS As RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As RSZW_X_TEMPLATETEXTTable)

        Me.pFUGR.RZX2_BITM_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)

    End Sub

    ''' <summary>
    ''' Resets the three export tables; E_S_HEAD and E_S_PARAMS are structures and are left for
    ''' pFUGR to fill.
    ''' </summary>
    Public Sub RZX2_BITM_GET_CreateET(ByRef I_S_PARAMS As RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As RSDT_X_BITMHEAD, ByRef E_S_PARAMS As RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As RSZW_X_TEMPLATETEXTTable)


        E_T_HEADTXT = New RSDT_X_HEADTXTTable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        E_T_TEXT = New RSZW_X_TEMPLATETEXTTable()
        pFUGR.RZX2_BITM_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)
    End Sub

    ''' <summary>
    ''' Allocates the three export tables only.
    ''' </summary>
    Public Sub RZX2_BITM_GET_CreateTables(ByRef E_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As RSZW_X_TEMPLATETEXTTable)


        E_T_HEADTXT = New RSDT_X_HEADTXTTable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        E_T_TEXT = New RSZW_X_TEMPLATETEXTTable()
    End Sub


    ''' <summary>
    ''' Same argument mapping as RZX2_BITM_SET, with C_S_HEAD typed RSDT_X_BTMPHEAD instead of
    ''' RSDT_X_BITMHEAD.
    ''' </summary>
    Public Overloads Sub RZX2_BTMP_SET(ByRef I_DATA As String, ByRef I_S_PARAMS As RSDT_IPAR_OBJSET, ByRef C_S_HEAD As RSDT_X_BTMPHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef I_T_TEXT As RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)

        Me.pFUGR.RZX2_BTMP_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)

    End Sub

    ''' <summary>
    ''' Resets only the message table before forwarding.
    ''' </summary>
    Public Overloads Sub RZX2_BTMP_SET_CreateET(ByRef I_DATA As String, ByRef I_S_PARAMS As RSDT_IPAR_OBJSET, ByRef C_S_HEAD As RSDT_X_BTMPHEAD, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_PARAMS As RSDT_EPAR_OBJSET, ByRef I_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef I_T_TEXT As RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)


        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        pFUGR.RZX2_BTMP_SET(I_DATA, I_S_PARAMS, E_MAX_MESSAGE_TYPE, E_S_PARAMS, E_SUBRC, C_S_HEAD, E_T_MESSAGE, I_T_HEADTXT, I_T_TEXT)
    End Sub

    ''' <summary>
    ''' Allocates the two import text tables and the message table.
    ''' </summary>
    Public Overloads Sub RZX2_BTMP_SET_CreateTables(ByRef I_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef I_T_TEXT As RSZW_X_TEMPLATETEXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)


        I_T_HEADTXT = New RSDT_X_HEADTXTTable()

        I_T_TEXT = New RSZW_X_TEMPLATETEXTTable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()
    End Sub

    ''' <summary>
    ''' Same argument mapping as RZX2_BITM_GET, with E_S_HEAD typed RSDT_X_BTMPHEAD.
    ''' </summary>
    Public Overloads Sub RZX2_BTMP_GET(ByRef I_S_PARAMS As RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As RSDT_X_BTMPHEAD, ByRef E_S_PARAMS As RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As RSZW_X_TEMPLATETEXTTable)

        Me.pFUGR.RZX2_BTMP_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)

    End Sub

    ''' <summary>
    ''' Resets the three export tables; the structures are left as passed.
    ''' </summary>
    Public Overloads Sub RZX2_BTMP_GET_CreateET(ByRef I_S_PARAMS As RSDT_IPAR_OBJGET, ByRef E_DATA As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_S_HEAD As RSDT_X_BTMPHEAD, ByRef E_S_PARAMS As RSDT_EPAR_OBJGET, ByRef E_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As RSZW_X_TEMPLATETEXTTable)


        E_T_HEADTXT = New RSDT_X_HEADTXTTable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        E_T_TEXT = New RSZW_X_TEMPLATETEXTTable()
        pFUGR.RZX2_BTMP_GET(I_S_PARAMS, E_DATA, E_MAX_MESSAGE_TYPE, E_S_HEAD, E_S_PARAMS, E_SUBRC, E_T_HEADTXT, E_T_MESSAGE, E_T_TEXT)
    End Sub

    ''' <summary>
    ''' Allocates the three export tables only.
    ''' </summary>
    Public Sub RZX2_BTMP_GET_CreateTables(ByRef E_T_HEADTXT As RSDT_X_HEADTXTTable, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE, ByRef E_T_TEXT As RSZW_X_TEMPLATETEXTTable)


        E_T_HEADTXT = New RSDT_X_HEADTXTTable()

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        E_T_TEXT = New RSZW_X_TEMPLATETEXTTable()
    End Sub

    ''' <summary>
    ''' I_TEMPLATE and E_SUBRC keep their leading positions. The three changing tables and
    ''' E_T_PARAMS come before I_T_PARAMS in the pFUGR call.
    ''' </summary>
    Public Overloads Sub RZX2_TEMPLATE_SET(ByRef I_TEMPLATE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_TMPLSETTable, ByRef C_T_BLOBDATA As RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef C_T_TEMPLATE As RSZW_TEMPLATETable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLSETTable)
        pFUGR.RZX2_TEMPLATE_SET(I_TEMPLATE, E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_TEMPLATE, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Resets E_T_PARAMS only; the C_T_ tables carry the caller's template data into the call.
    ''' </summary>
    Public Sub RZX2_TEMPLATE_SET_CreateET(ByRef I_TEMPLATE As String, ByRef E_SUBRC As Integer, ByRef I_T_PARAMS As RSZW_IPAR_TMPLSETTable, ByRef C_T_BLOBDATA As RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef C_T_TEMPLATE As RSZW_TEMPLATETable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLSETTable)


        E_T_PARAMS = New RSZW_EPAR_TMPLSETTable()

        pFUGR.RZX2_TEMPLATE_SET(I_TEMPLATE, E_SUBRC, C_T_BLOBDATA, C_T_BLOBINFO, C_T_TEMPLATE, E_T_PARAMS, I_T_PARAMS)
    End Sub

    ''' <summary>
    ''' Allocates the import table, the three changing tables and the export table.
    ''' </summary>
    Public Sub RZX2_TEMPLATE_SET_CreateTables(ByRef I_T_PARAMS As RSZW_IPAR_TMPLSETTable, ByRef C_T_BLOBDATA As RSZW_BLOBDATATable, ByRef C_T_BLOBINFO As RSZW_BLOBINFOTable, ByRef C_T_TEMPLATE As RSZW_TEMPLATETable, ByRef E_T_PARAMS As RSZW_EPAR_TMPLSETTable)

        I_T_PARAMS = New RSZW_IPAR_TMPLSETTable()

        C_T_BLOBDATA = New RSZW_BLOBDATATable()

        C_T_BLOBINFO = New RSZW_BLOBINFOTable()

        C_T_TEMPLATE = New RSZW_TEMPLATETable()

        E_T_PARAMS = New RSZW_EPAR_TMPLSETTable()
    End Sub


    ''' <summary>
    ''' Passes twelve outputs in the same order it receives them: nine strings, the maximum message
    ''' type, the return code and the message table.
    ''' </summary>
    Public Sub RZX2_MIG3X70_DATA_GET(ByRef E_DATA1 As String, ByRef E_DATA2 As String, ByRef E_DATA3 As String, ByRef E_DATA4 As String, ByRef E_DATA5 As String, ByRef E_DATA6 As String, ByRef E_DATA7 As String, ByRef E_DATA8 As String, ByRef E_DATA9 As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)
        pFUGR.RZX2_MIG3X70_DATA_GET(E_DATA1, E_DATA2, E_DATA3, E_DATA4, E_DATA5, E_DATA6, E_DATA7, E_DATA8, E_DATA9, E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' Resets the message table; the nine string outputs are overwritten by pFUGR through ByRef.
    ''' </summary>
    Public Sub RZX2_MIG3X70_DATA_GET_CreateET(ByRef E_DATA1 As String, ByRef E_DATA2 As String, ByRef E_DATA3 As String, ByRef E_DATA4 As String, ByRef E_DATA5 As String, ByRef E_DATA6 As String, ByRef E_DATA7 As String, ByRef E_DATA8 As String, ByRef E_DATA9 As String, ByRef E_MAX_MESSAGE_TYPE As String, ByRef E_SUBRC As Integer, ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()

        pFUGR.RZX2_MIG3X70_DATA_GET(E_DATA1, E_DATA2, E_DATA3, E_DATA4, E_DATA5, E_DATA6, E_DATA7, E_DATA8, E_DATA9, E_MAX_MESSAGE_TYPE, E_SUBRC, E_T_MESSAGE)
    End Sub

    ''' <summary>
    ''' The message table is the only table this function uses, so it is the only one allocated.
    ''' </summary>
    Public Sub RZX2_MIG3X70_DATA_GET_CreateTables(ByRef E_T_MESSAGE As BICS_PROV_T_MESSAGE)

        E_T_MESSAGE = New BICS_PROV_T_MESSAGE()
    End Sub


#End Region

End Class
#End If
