' Adapts the IRZX0 interface onto one BExGeneratedRZX0 instance. Every interface method except
' InitPrepare makes exactly one call on that instance. Before the call it replaces its output
' tables with new ones and turns Boolean arguments into the one-character flags "X" or " ". It
' also adds constant arguments such as "A", and after the call it turns returned "X" flags back
' into Booleans. The SAPConnection setter is the only place in the class that sets the instance's
' Connection, so all calls depend on it. The Hashtable-based methods share the
' IRZX0.QueryTableName keys, so a table set built by rszxComponentGet uses the same keys that
' rszxQueryCheck and rszxComponentSetNew read.
Imports dramevel.bi.et.Communication.RZX0
Imports SAP.Connector

Public Class RZX0rfc
    Implements IRZX0
    ''' <summary>
    ''' The single instance that every method below calls; it is created with this object and keeps
    ''' its Connection until the SAPConnection setter changes it.
    ''' </summary>
    Private mFUGR As New BExGeneratedRZX0
    ''' <summary>
    ''' Returns the same object as mFUGR, so calls made through pFUGR and the direct mFUGR call in
    ''' rszxControlTextsGet reach one instance and one connection.
    ''' </summary>
    Private Function pFUGR() As BExGeneratedRZX0
        Return mFUGR
    End Function
    ''' <summary>
    ''' Holds the wrapper exactly as the caller assigned it; the getter returns this object, while
    ''' mFUGR only receives its inner Connection.
    ''' </summary>
    Private mConnection As BExSAPConnection
    Public Destination As Destination
    ''' <summary>
    ''' Keeps mConnection and mFUGR.Connection in step: assigning a wrapper copies its inner
    ''' Connection into mFUGR, and assigning Nothing clears mFUGR.Connection too.
    ''' </summary>
    Public Property SAPConnection() As BExSAPConnection Implements IRZX0.SAPConnection
        Get
            Return mConnection
        End Get
        Set(ByVal internalconnection As BExSAPConnection)
            mConnection = internalconnection
            ' Tested first because reading mConnection.Connection on Nothing would throw a
            ' NullReferenceException.
            If internalconnection Is Nothing Then
                mFUGR.Connection = Nothing
            Else
                mFUGR.Connection = mConnection.Connection
            End If
        End Set
    End Property
    ''' <summary>
    ''' Interface entry point that only forwards to the shared Prepare; it touches neither
    ''' mConnection nor mFUGR.
    ''' </summary>
    Public Sub InitPrepare() Implements IRZX0.InitPrepare
        Call Prepare()
    End Sub

    Public Shared Sub Prepare()
        Dim iparams As New RSZ_X_CTG_IPARAMSTable
        iparams.Clear()
    End Sub

    ''' <summary>
    ''' The five output tables are replaced with new objects before the call, so the caller always
    ''' gets fresh tables even when the call adds no rows. The three existence answers come back as
    ''' strings and are turned into Booleans afterwards.
    ''' </summary>
    Public Sub rszxInfoObjectsGet(ByVal iInfoCubeName As String, ByRef eTextLong As String, ByRef eCalculatedExist As Boolean, ByRef eRestrictedExist As Boolean, ByRef eTemplatesExist As Boolean, ByRef esInfoProvCapabilities As RSZ_X_INFOPROV_CAPABILITIES, ByRef etCobPro As RSZ_X_COBPROTable, ByRef etIObjCmp As RSZ_X_IOBJ_CMPTable, ByRef etDimeT As RSZ_X_DIMETTable, ByRef etIObjHier As RSZ_X_IOBJ_HIETable, ByRef eSubrc As Integer) Implements IRZX0.rszxInfoObjectsGet
        esInfoProvCapabilities = New RSZ_X_INFOPROV_CAPABILITIES()
        etCobPro = New RSZ_X_COBPROTable
        etIObjCmp = New RSZ_X_IOBJ_CMPTable
        etDimeT = New RSZ_X_DIMETTable
        etIObjHier = New RSZ_X_IOBJ_HIETable
        Dim eCalcExists As String
        Dim eRestrExists As String
        Dim eexist_templates As String
        ' "A" and the empty string are constants supplied here, not by the caller. Arguments
        ' follow the generated method's order, not this signature's; for example, etDimeT goes
        ' before etIObjCmp.
        pFUGR.RSZ_X_INFO_OBJECTS_GET(iInfoCubeName, "A", eCalcExists, eRestrExists, esInfoProvCapabilities, eSubrc, eexist_templates, eTextLong, "", etCobPro, etDimeT, etIObjCmp, etIObjHier)
        ' Only an exact "X" counts as True. A single space, an empty string or Nothing (which VB
        ' compares as an empty string) all give False; for example, eCalcExists = "X" sets
        ' eCalculatedExist to True.
        eCalculatedExist = (eCalcExists = "X")
        eRestrictedExist = (eRestrExists = "X")
        eTemplatesExist = (eexist_templates = "X")
    End Sub
    ''' <summary>
    ''' Passes the caller's six values through in the generated method's order, activity first and
    ''' info cube last; eSubrc is the only result.
    ''' </summary>
    Public Sub rszxComponentAuthtyCheck(ByVal iInfoCube As String, ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iCompType As String, ByVal iActvt As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentAuthtyCheck
        pFUGR.RSZ_X_COMPONENT_AUTHTY_CHECK(iActvt, iCompId, iCompType, iCompUid, iGenUniId, iInfoCube, eSubrc)
    End Sub
    Public Sub rszxComponentDequeue(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iMode As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentDequeue
        ' Adds the constant "A" before eSubrc; unlike the enqueue call, no table or cancel flag
        ' comes back.
        pFUGR.RSZ_X_COMPONENT_DEQUEUE(iCompId, iCompUid, iGenUniId, iMode, "A", eSubrc)
    End Sub
    ''' <summary>
    ''' etEltTask is replaced with a new table before the call, and the returned cancel flag is
    ''' converted to a Boolean afterwards.
    ''' </summary>
    Public Sub rszxComponentEnqueue(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iMode As String, ByRef eCanceled As Boolean, ByRef etEltTask As RSZ_X_ELTTASKTable, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentEnqueue
        Dim eCanceled_tmp As String

        etEltTask = New RSZ_X_ELTTASKTable
        ' The third argument is an empty string and the sixth a single space, both constants here,
        ' so the caller cannot set them.
        pFUGR.RSZ_X_COMPONENT_ENQUEUE(iCompId, iCompUid, "", iGenUniId, iMode, " ", "A", eCanceled_tmp, eSubrc, etEltTask)
        ' True only when the call returns exactly "X".
        eCanceled = (eCanceled_tmp = "X")
    End Sub
    ''' <summary>
    ''' itParams is declared ByRef but is only passed on; only etParams is replaced before the call.
    ''' </summary>
    Public Sub rszxBDNLaunch(ByRef itParams As RSZX_IPAR_BDN_LAUNCHTable, ByRef etParams As RSZX_EPAR_BDN_LAUNCHTable, ByRef eSubRc As Integer) Implements IRZX0.rszxBDNLaunch
        etParams = New RSZX_EPAR_BDN_LAUNCHTable
        pFUGR.RSZ_X_BDN_LAUNCH(eSubRc, etParams, itParams)
    End Sub
    Public Sub rszxWhereUsedListGet(ByVal iEltUid As String, ByVal iIsQuery As Boolean, ByRef etWhereUsedInfo As RSZ_X_WHERE_USED_INFOTable, ByRef eSubRc As Integer) Implements IRZX0.rszxWhereUsedListGet
        etWhereUsedInfo = New RSZ_X_WHERE_USED_INFOTable
        ' True becomes "X" and False a single space " ", not an empty string; CStr is needed
        ' because IIf returns Object.
        Dim iIsQuery_tmp As String = CStr(IIf(iIsQuery, "X", " "))
        ' The second argument is the constant "X" and two table positions receive Nothing, so
        ' etWhereUsedInfo is the only table returned to the caller.
        pFUGR.RSZ_X_WHERE_USED_LIST_GET(iEltUid, "X", iIsQuery_tmp, "A", eSubRc, Nothing, etWhereUsedInfo, Nothing)
    End Sub
    ''' <summary>
    ''' Single-name overload: the name-list argument is Nothing, so the lookup uses iInfoObjectName,
    ''' and eTextLong is written by the call.
    ''' </summary>
    Public Sub rszxSingleInfoObjectGet(ByVal iInfoObjectName As String, ByRef eTextLong As String, ByRef etCobPro As RSZ_X_COBPROTable, ByRef etIObjCmp As RSZ_X_IOBJ_CMPTable, ByRef eSubRc As Integer) Implements IRZX0.rszxSingleInfoObjectGet
        etCobPro = New RSZ_X_COBPROTable
        etIObjCmp = New RSZ_X_IOBJ_CMPTable
        pFUGR.RSZ_X_SINGLE_INFO_OBJECT_GET(iInfoObjectName, "A", eSubRc, eTextLong, etCobPro, etIObjCmp, Nothing)
    End Sub
    ''' <summary>
    ''' List overload: the single-name and long-text positions get empty-string constants and the
    ''' names come from itInfoObjectNames, so this overload returns no long text.
    ''' </summary>
    Public Sub rszxSingleInfoObjectGet(ByVal itInfoObjectNames As RSZX_INFO_OBJECTTable, ByRef etCobPro As RSZ_X_COBPROTable, ByRef etIObjCmp As RSZ_X_IOBJ_CMPTable, ByRef eSubRc As Integer) Implements IRZX0.rszxSingleInfoObjectGet
        etCobPro = New RSZ_X_COBPROTable
        etIObjCmp = New RSZ_X_IOBJ_CMPTable
        pFUGR.RSZ_X_SINGLE_INFO_OBJECT_GET("", "A", eSubRc, "", etCobPro, etIObjCmp, itInfoObjectNames)
    End Sub
    ''' <summary>
    ''' Both result tables are replaced first; the generated call takes the outputs before the input
    ''' table.
    ''' </summary>
    Public Sub rszxGeoCoordsGet(ByVal itParams As RSZX_IPAR_GEO_COORD_GETTable, ByRef etParams As RSZX_EPAR_GEO_COORD_GETTable, ByRef etGeoCoord As RSZX_GEO_COORDTable, ByRef eSubrc As Integer) Implements IRZX0.rszxGeoCoordsGet

        etParams = New RSZX_EPAR_GEO_COORD_GETTable()
        etGeoCoord = New RSZX_GEO_COORDTable()
        pFUGR.RSZ_X_GEO_COORDS_GET(eSubrc, etGeoCoord, etParams, itParams)
    End Sub
    Public Sub rszxInfo4SelectorGet(ByVal itParams As RSZX_IPAR_I4SEL_GETTable, ByRef etParams As RSZX_EPAR_I4SEL_GETTable, ByRef etAttributes As RSZX_ATTRIBUTETable, ByRef etHierarchies As RSZX_HIERARCHYTable, ByRef eSubrc As Integer) Implements IRZX0.rszxInfo4SelectorGet
        etAttributes = New RSZX_ATTRIBUTETable
        etHierarchies = New RSZX_HIERARCHYTable
        etParams = New RSZX_EPAR_I4SEL_GETTable

        pFUGR.RSZ_X_INFO4SELECTOR_GET(eSubrc, etAttributes, etHierarchies, etParams, itParams)
    End Sub
    ''' <summary>
    ''' Each table is read from iTables by its QueryTableName key. A missing key makes
    ''' Hashtable.Item return Nothing, which CType passes through, so that argument reaches the call
    ''' as Nothing. A value of another table type throws InvalidCastException, and a Nothing iTables
    ''' throws NullReferenceException.
    ''' </summary>
    Public Sub rszxQueryCheck(ByVal iCompUID As String, ByVal iExecutable As Boolean, ByVal iTables As System.Collections.Hashtable, ByRef eSubRc As Integer) Implements IRZX0.rszxQueryCheck
        ' iExecutable True sends "X" as the check mode; False sends " ".
        Dim iCheckMode As String = CStr(IIf(iExecutable, "X", " "))
        Dim CALC As RSZ_X_CALCTable = CType(iTables.Item(IRZX0.QueryTableName.RszCalc), RSZ_X_CALCTable)
        Dim CELL As RSZ_X_CELTable = CType(iTables.Item(IRZX0.QueryTableName.RszCell), RSZ_X_CELTable)
        Dim COMPDIR As RSZ_X_COMPDIRTable = CType(iTables.Item(IRZX0.QueryTableName.RszCompDir), RSZ_X_COMPDIRTable)
        Dim COMPIC As RSZ_X_COMPICTable = CType(iTables.Item(IRZX0.QueryTableName.RszCompIc), RSZ_X_COMPICTable)
        Dim ELTATTR As RSZ_X_ELTATTRTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltAttr), RSZ_X_ELTATTRTable)
        Dim ELTDIR As RSZ_X_ELTDIRTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltDir), RSZ_X_ELTDIRTable)
        Dim ELTPRIO As RSZ_X_ELTPRIOTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltPrio), RSZ_X_ELTPRIOTable)
        Dim ELTPRIO_2 As RSZ_X_ELTPRIO_2Table
        Dim ELTPROP As RSZ_X_ELTPROPTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltProp), RSZ_X_ELTPROPTable)
        Dim ELTXREF As RSZ_X_ELTXREFTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltXRef), RSZ_X_ELTXREFTable)
        Dim RANGE As RSZ_X_RANGETable = CType(iTables.Item(IRZX0.QueryTableName.RszRange), RSZ_X_RANGETable)
        Dim [SELECT] As RSZ_X_SELECTTable = CType(iTables.Item(IRZX0.QueryTableName.RszSelect), RSZ_X_SELECTTable)
        Dim VAR As RSZ_X_VARTable = CType(iTables.Item(IRZX0.QueryTableName.RszVar), RSZ_X_VARTable)
        ' Read after the others under the same rules. The thirteen tables go to the call in the
        ' generated method's order, where ELTPRIO_2 sits right after ELTPRIO.
        ELTPRIO_2 = CType(iTables.Item(IRZX0.QueryTableName.RszEltPrio_2), RSZ_X_ELTPRIO_2Table)
        pFUGR.RSZ_X_QUERY_CHECK(iCompUID, iCheckMode, "A", eSubRc, CALC, CELL, COMPDIR, COMPIC, ELTATTR, ELTDIR, ELTPRIO, ELTPRIO_2, ELTPROP, ELTXREF, RANGE, [SELECT], VAR)
    End Sub
    ''' <summary>
    ''' iCheckMode is optional and defaults to False, which becomes " ". All eight result tables are
    ''' replaced before the call.
    ''' </summary>
    Public Sub rszxQueryGet(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByRef eCompUid As String, ByRef eSubRc As Integer, ByRef etDim As RRX_DIMTable, ByRef etMem As RRX_MEMTable, ByRef etAtr As RRX_ATRTable, ByRef etCel As RRX_CELTable, ByRef etCon As RRX_CONTable, ByRef etFac As RRX_FACTable, ByRef etMap As RSZX_MAPTable, ByRef etProperties As RRX_PROPERTIESTable, Optional ByVal iCheckMode As Boolean = False) Implements IRZX0.rszxQueryGet
        ' ToString on the IIf result yields the same "X" or " " as the CStr conversions used
        ' elsewhere.
        Dim iCheckMode_tmp As String = IIf(iCheckMode, "X", " ").ToString

        etDim = New RRX_DIMTable
        etMem = New RRX_MEMTable
        etAtr = New RRX_ATRTable
        etCel = New RRX_CELTable
        etCon = New RRX_CONTable
        etFac = New RRX_FACTable
        etMap = New RSZX_MAPTable
        etProperties = New RRX_PROPERTIESTable

        ' The generated method takes the tables in its own order (attributes, cells, ...
        ' dimensions) rather than this method's ByRef order, so each is matched by variable name,
        ' not position.
        pFUGR.RSZ_X_QUERY_GET(iCheckMode_tmp, iCompId, iCompUid, iGenUniId, "A", " ", eCompUid, eSubRc, etAtr, etCel, etCon, etDim, etFac, etMap, etMem, etProperties)
    End Sub
    ''' <summary>
    ''' Reads the same keyed tables as rszxQueryCheck plus RszUidServer. The RszEltTxt and
    ''' RszHierInfo entries that rszxComponentGet stores are not read here. Missing keys reach the
    ''' call as Nothing.
    ''' </summary>
    Public Sub rszxComponentSetNew(ByVal iCompUid As String, ByVal iCopyMode As String, ByVal iLanguage As String, ByVal iRole As String, ByVal iNode As String, ByVal iTables As System.Collections.Hashtable, ByRef eGenUniId As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentSetNew
        Dim CALC As RSZ_X_CALCTable = CType(iTables.Item(IRZX0.QueryTableName.RszCalc), RSZ_X_CALCTable)
        Dim CELL As RSZ_X_CELTable = CType(iTables.Item(IRZX0.QueryTableName.RszCell), RSZ_X_CELTable)
        Dim COMPDIR As RSZ_X_COMPDIRTable = CType(iTables.Item(IRZX0.QueryTableName.RszCompDir), RSZ_X_COMPDIRTable)
        Dim COMPIC As RSZ_X_COMPICTable = CType(iTables.Item(IRZX0.QueryTableName.RszCompIc), RSZ_X_COMPICTable)
        Dim ELTATTR As RSZ_X_ELTATTRTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltAttr), RSZ_X_ELTATTRTable)
        Dim ELTDIR As RSZ_X_ELTDIRTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltDir), RSZ_X_ELTDIRTable)
        Dim ELTPRIO As RSZ_X_ELTPRIOTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltPrio), RSZ_X_ELTPRIOTable)
        Dim ELTPRIO_2 As RSZ_X_ELTPRIO_2Table
        Dim ELTPROP As RSZ_X_ELTPROPTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltProp), RSZ_X_ELTPROPTable)
        Dim ELTXREF As RSZ_X_ELTXREFTable = CType(iTables.Item(IRZX0.QueryTableName.RszEltXRef), RSZ_X_ELTXREFTable)
        Dim RANGE As RSZ_X_RANGETable = CType(iTables.Item(IRZX0.QueryTableName.RszRange), RSZ_X_RANGETable)
        Dim [SELECT] As RSZ_X_SELECTTable = CType(iTables.Item(IRZX0.QueryTableName.RszSelect), RSZ_X_SELECTTable)
        Dim UIDSERVER As RSZ_X_UID_SERVERTable
        Dim VAR As RSZ_X_VARTable = CType(iTables.Item(IRZX0.QueryTableName.RszVar), RSZ_X_VARTable)
        UIDSERVER = CType(iTables.Item(IRZX0.QueryTableName.RszUidServer), RSZ_X_UID_SERVERTable)
        ELTPRIO_2 = CType(iTables.Item(IRZX0.QueryTableName.RszEltPrio_2), RSZ_X_ELTPRIO_2Table)
        ' Besides the caller's values, this call supplies the constants " ", "A" and "700", and
        ' passes Nothing in the table position between ELTPROP and ELTXREF.
        pFUGR.RSZ_X_COMPONENT_SET_NEW(iCompUid, iCopyMode, iLanguage, " ", iNode, "A", "700", iRole, eGenUniId, eSubrc,
            CALC, CELL, COMPDIR, COMPIC, ELTATTR, ELTDIR, ELTPRIO, ELTPRIO_2, ELTPROP, Nothing, ELTXREF, RANGE,
            [SELECT], UIDSERVER, VAR)
    End Sub
    ''' <summary>
    ''' Builds sixteen empty tables and stores each in a new Hashtable under its QueryTableName key.
    ''' It then hands those same objects to the call, and the caller reads the results through
    ''' eTables. iQDVersion defaults to an empty string.
    ''' </summary>
    Public Sub rszxComponentGet(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iWithTemplates As Boolean, ByVal iTemplateType As String, ByVal iByInfoCube As String, ByVal iVariableInfoObject As String, ByVal iVariableTypes As String, ByRef eCompUid As String, ByRef eBackupExists As Boolean, ByRef eTables As Hashtable, ByRef eSubrc As Integer, Optional ByVal iQDVersion As String = "") Implements IRZX0.rszxComponentGet
        Dim exists_tmp As String
        Dim CALC As New RSZ_X_CALCTable
        Dim CELL As New RSZ_X_CELTable
        Dim COMPDIR As New RSZ_X_COMPDIRTable
        Dim COMPIC As New RSZ_X_COMPICTable
        Dim ELTATTR As New RSZ_X_ELTATTRTable
        Dim ELTDIR As New RSZ_X_ELTDIRTable
        Dim ELTTXT As New RSZ_X_ELTTXT_UITable
        Dim ELTPRIO As New RSZ_X_ELTPRIOTable
        Dim ELTPROP As New RSZ_X_ELTPROPTable
        Dim ELTXREF As New RSZ_X_ELTXREFTable
        Dim RANGE As New RSZ_X_RANGETable
        Dim [SELECT] As New RSZ_X_SELECTTable
        Dim VAR As New RSZ_X_VARTable
        Dim UIDSERVER As New RSZ_X_UID_SERVERTable
        Dim HIERINFO As New RSZ_X_HIER_INFOTable
        Dim ELTPRIO_2 As New RSZ_X_ELTPRIO_2Table
        ' A new Hashtable on every call, so no entries carry over from an earlier call.
        ' Hashtable.Add throws on a repeated key, and each key below is added once.
        eTables = New Hashtable
        eTables.Add(IRZX0.QueryTableName.RszCalc, CALC)
        eTables.Add(IRZX0.QueryTableName.RszCell, CELL)
        eTables.Add(IRZX0.QueryTableName.RszCompDir, COMPDIR)
        eTables.Add(IRZX0.QueryTableName.RszCompIc, COMPIC)
        eTables.Add(IRZX0.QueryTableName.RszEltAttr, ELTATTR)
        eTables.Add(IRZX0.QueryTableName.RszEltDir, ELTDIR)
        eTables.Add(IRZX0.QueryTableName.RszEltTxt, ELTTXT)
        eTables.Add(IRZX0.QueryTableName.RszEltPrio, ELTPRIO)
        eTables.Add(IRZX0.QueryTableName.RszEltProp, ELTPROP)
        eTables.Add(IRZX0.QueryTableName.RszEltXRef, ELTXREF)
        eTables.Add(IRZX0.QueryTableName.RszRange, RANGE)
        eTables.Add(IRZX0.QueryTableName.RszSelect, [SELECT])
        eTables.Add(IRZX0.QueryTableName.RszVar, VAR)
        eTables.Add(IRZX0.QueryTableName.RszUidServer, UIDSERVER)
        eTables.Add(IRZX0.QueryTableName.RszHierInfo, HIERINFO)
        eTables.Add(IRZX0.QueryTableName.RszEltPrio_2, ELTPRIO_2)
        ' iWithTemplates becomes "X" or " ", as in the other Boolean conversions.
        Dim iWithTemplates_tmp As String = CStr(IIf(iWithTemplates, "X", " "))
        ' Constants supplied here are "X", "A" and " ", plus Nothing twice: once among the scalar
        ' inputs after iGenUniId, and once in the table list between ELTPROP and ELTTXT.
        pFUGR.RSZ_X_COMPONENT_GET(iByInfoCube, iCompId, iCompUid, "X", iGenUniId, Nothing, "A", iQDVersion, iTemplateType, " ", iVariableInfoObject, iVariableTypes, iWithTemplates_tmp,
            exists_tmp, eCompUid, eSubrc, CALC, CELL, COMPDIR, COMPIC, ELTATTR, ELTDIR,
            ELTPRIO, ELTPRIO_2, ELTPROP, Nothing, ELTTXT, ELTXREF, RANGE, [SELECT], UIDSERVER, VAR, HIERINFO)
        ' eBackupExists is True only for an exact "X"; any other returned value, including
        ' Nothing, gives False.
        eBackupExists = (exists_tmp = "X")
    End Sub
    Public Sub rszxDocuUrlGet(ByVal iTLogo As String, ByVal iObjnm As String, ByRef eURL As String) Implements IRZX0.rszxDocuUrlGet
        ' The generated call takes the object name before the type, the reverse of this method's
        ' parameters; eURL is the only result.
        pFUGR.RSZ_X_DOCU_URL_GET(iObjnm, iTLogo, eURL)
    End Sub
    ''' <summary>
    ''' Three output tables are replaced first; the three input tables follow them unchanged in the
    ''' call.
    ''' </summary>
    Public Sub rszxValuesGet(ByVal itParams As RSZX_IPAR_VAL_GETTable, ByVal itAttriNm As RSZX_ATTRINMTable, ByVal itSelOpt As RSZX_SELOPTTable, ByRef etParams As RSZX_EPAR_VAL_GETTable, ByRef etAtrValues As RSZX_VALUESTable, ByRef etValues As RSZX_CHAVLKEYTEXTTable, ByRef eSubrc As Integer) Implements IRZX0.rszxValuesGet
        etAtrValues = New RSZX_VALUESTable
        etParams = New RSZX_EPAR_VAL_GETTable
        etValues = New RSZX_CHAVLKEYTEXTTable

        pFUGR.RSZ_X_VALUES_GET(eSubrc, etAtrValues, etParams, etValues, _
                              itAttriNm, itParams, itSelOpt)

    End Sub
    ''' <summary>
    ''' Passes the name straight through; eSubrc is the only result.
    ''' </summary>
    Public Sub rszxComponentNameCheck(ByVal iCompId As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentNameCheck
        pFUGR.RSZ_X_COMPONENT_NAME_CHECK(iCompId, eSubrc)
    End Sub
    ''' <summary>
    ''' All six output tables are replaced first. The five variable tables share one table type and
    ''' are told apart only by argument position, so swapping two positions would still compile.
    ''' </summary>
    Public Sub rszxVariablesGet(ByVal itParams As RSZX_IPAR_VAR_GETTable, ByRef etParams As RSZX_EPAR_VAR_GETTable, ByRef etDateVars As RSZX_VARIABLESTable, ByRef etHierVars As RSZX_VARIABLESTable, ByRef etHNodeVars As RSZX_VARIABLESTable, ByRef etValueVars As RSZX_VARIABLESTable, ByRef etVersVars As RSZX_VARIABLESTable, ByRef eSubrc As Integer) Implements IRZX0.rszxVariablesGet
        etDateVars = New RSZX_VARIABLESTable
        etHierVars = New RSZX_VARIABLESTable
        etHNodeVars = New RSZX_VARIABLESTable
        etParams = New RSZX_EPAR_VAR_GETTable
        etValueVars = New RSZX_VARIABLESTable
        etVersVars = New RSZX_VARIABLESTable

        pFUGR.RSZ_X_VARIABLES_GET(eSubrc, etDateVars, etHierVars, etHNodeVars, etParams, etValueVars, etVersVars, itParams)
    End Sub
    ''' <summary>
    ''' etAlerts and etTreeContent share a table type and are distinguished only by position in the
    ''' call; all six outputs are replaced before it.
    ''' </summary>
    Public Sub rszxOpenFind(ByVal itParams As RSZX_IPAR_OPEN_FINDTable, ByRef etParams As RSZX_EPAR_OPEN_FINDTable, ByRef etAlerts As RSZ_X_TREECONTENTTable, ByRef etRRI As RSZX_RRI_TREECONTENTTable, ByRef etNodesTree As RSBB_NODES_TREETable, ByRef etTreeContent As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenFind
        etAlerts = New RSZ_X_TREECONTENTTable
        etNodesTree = New RSBB_NODES_TREETable
        etParams = New RSZX_EPAR_OPEN_FINDTable
        etRRI = New RSZX_RRI_TREECONTENTTable
        etTreeContent = New RSZ_X_TREECONTENTTable
        etTreeStructure = New RSZ_X_TREESTRUCTURETable

        pFUGR.RSZ_X_OPEN_FIND(eSubrc, etAlerts, etNodesTree, etParams, etRRI, etTreeContent, etTreeStructure, itParams)
    End Sub
    ''' <summary>
    ''' The message class, number and four variables pass unchanged; only etHtml and eSubrc come
    ''' back.
    ''' </summary>
    Public Sub rszxMessageHelpGet(ByVal iMsgClass As String, ByVal iMsgNumber As String, ByVal iMsgVar1 As String, ByVal iMsgVar2 As String, ByVal iMsgVar3 As String, ByVal iMsgVar4 As String, ByRef etHtml As HTMLLINETable, ByRef eSubrc As Integer) Implements IRZX0.rszxMessageHelpGet
        etHtml = New HTMLLINETable
        pFUGR.RSZ_X_MESSAGE_HELP_GET(iMsgClass, iMsgNumber, iMsgVar1, iMsgVar2, iMsgVar3, iMsgVar4, eSubrc, etHtml)
    End Sub
    ''' <summary>
    ''' The only output table is replaced before the call; itParams goes last.
    ''' </summary>
    Public Sub rszxHiernodePropGet(ByVal itParams As RSZX_IPAR_HIER_PROP_GETTable, ByRef etParams As RSZX_EPAR_HIER_PROP_GETTable, ByRef eSubrc As Integer) Implements IRZX0.rszxHiernodePropGet
        etParams = New RSZX_EPAR_HIER_PROP_GETTable()

        pFUGR.RSZ_X_HIERNODE_PROP_GET(eSubrc, etParams, itParams)
    End Sub
    ''' <summary>
    ''' The third argument is a single-space constant supplied here.
    ''' </summary>
    Public Sub rszxAttributesGet(ByVal iChaBasNm As String, ByVal iInfoCube As String, ByRef etAttributes As RSZ_X_ATTRIBUTESTable, ByRef eSubrc As Integer) Implements IRZX0.rszxAttributesGet
        etAttributes = New RSZ_X_ATTRIBUTESTable
        pFUGR.RSZ_X_ATTRIBUTES_GET(iChaBasNm, iInfoCube, " ", eSubrc, etAttributes)
    End Sub
    ''' <summary>
    ''' The first argument is an empty-string constant supplied here; three output tables are
    ''' replaced first.
    ''' </summary>
    Public Sub rszxInfoCubesGet(ByVal itParams As RSZX_IPAR_IC_LIST_GETTable, ByRef etParams As RSZX_EPAR_IC_LIST_GETTable, ByRef etInfoCubeF4 As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxInfoCubesGet
        etInfoCubeF4 = New RSZ_X_TREECONTENTTable
        etParams = New RSZX_EPAR_IC_LIST_GETTable
        etTreeStructure = New RSZ_X_TREESTRUCTURETable

        pFUGR.RSZ_X_INFOCUBES_GET("", eSubrc, etInfoCubeF4, etParams, etTreeStructure, itParams)
    End Sub
    ''' <summary>
    ''' iDeleteVariables becomes "X" or " ". The constants " " and "A" follow the enqueue mode.
    ''' </summary>
    Public Sub rszxComponentDelete(ByVal iCompUid As String, ByVal iEnqMode As String, ByVal iDeleteVariables As Boolean, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentDelete
        Dim iDeleteVariables_tmp As String = CStr(IIf(iDeleteVariables, "X", " "))
        pFUGR.RSZ_X_COMPONENT_DELETE(iCompUid, iDeleteVariables_tmp, iEnqMode, " ", "A", eSubrc)
    End Sub
    ''' <summary>
    ''' Only etParams is replaced. ctMembers and ctDep are passed exactly as the caller holds them,
    ''' existing rows included, so the call works on the caller's own tables.
    ''' </summary>
    Public Sub rszxMultiMemberTextGet(ByVal itParams As RSZX_IPAR_MMTEXT_GETTable, ByRef etParams As RSZX_EPAR_MMTEXT_GETTable, ByRef ctMembers As RSZX_MEMBERTable, ByRef ctDep As RSRDEPTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMultiMemberTextGet
        etParams = New RSZX_EPAR_MMTEXT_GETTable

        pFUGR.RSZ_X_MULTI_MEMBER_TEXT_GET(eSubrc, ctDep, ctMembers, etParams, itParams)

    End Sub
    ''' <summary>
    ''' Only etParams is replaced; ctDep passes as the caller holds it. eMemberExt, eMemberInt,
    ''' eTxtLg and eTxtSh are written through the generated call's arguments.
    ''' </summary>
    Public Sub rszxMemberTextGet(ByVal iObjNm As String, ByVal iMemberExt As String, ByVal iMemberInt As String, ByRef eMemberExt As String, ByRef eMemberInt As String, ByVal iCheckExistance As String, ByVal iLangu As String, ByVal iSelTp As String, ByRef eTxtLg As String, ByRef eTxtSh As String, ByVal itParams As RSZX_IPAR_MEMBER_TEXT_GETTable, ByRef etParams As RSZX_EPAR_MEMBER_TEXT_GETTable, ByRef ctDep As RSRDEPTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMemberTextGet
        etParams = New RSZX_EPAR_MEMBER_TEXT_GETTable

        pFUGR.RSZ_X_MEMBER_TEXT_GET(iCheckExistance, iObjNm, iLangu, iMemberExt, iSelTp, eMemberExt, eMemberInt, eSubrc, eTxtLg, eTxtSh, ctDep, etParams, itParams)
    End Sub
    ''' <summary>
    ''' itParams and the four tree tables pass unchanged; only etParams and eSubrc return.
    ''' </summary>
    Public Sub rszxOpenDelete(ByVal itParams As RSZX_IPAR_OPEN_DELETETable, ByVal itAlerts As RSZ_X_TREECONTENTTable, ByVal itNodesTree As RSBB_NODES_TREETable, ByVal itRRI As RSZX_RRI_TREECONTENTTable, ByVal itTreeContent As RSZ_X_TREECONTENTTable, ByRef etParams As RSZX_EPAR_OPEN_DELETETable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenDelete
        etParams = New RSZX_EPAR_OPEN_DELETETable

        pFUGR.RSZ_X_OPEN_DELETE(eSubrc, etParams, itAlerts, itNodesTree, itParams, itRRI, itTreeContent)
    End Sub
    ''' <summary>
    ''' Same inputs as rszxOpenDelete, with etPropTxt as an extra result table replaced before the
    ''' call.
    ''' </summary>
    Public Sub rszxOpenPropTxtGet(ByVal itParams As RSZX_IPAR_OPEN_PROP_GETTable, ByVal itAlerts As RSZ_X_TREECONTENTTable, ByVal itNodesTree As RSBB_NODES_TREETable, ByVal itRRI As RSZX_RRI_TREECONTENTTable, ByVal itTreeContent As RSZ_X_TREECONTENTTable, ByRef etParams As RSZX_EPAR_OPEN_PROP_GETTable, ByRef etPropTxt As RSZX_PROP_TEXTSTable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenPropTxtGet
        etParams = New RSZX_EPAR_OPEN_PROP_GETTable
        etPropTxt = New RSZX_PROP_TEXTSTable

        pFUGR.RSZ_X_OPEN_PROP_TXT_GET(eSubrc, etParams, etPropTxt, itAlerts, itNodesTree, itParams, itRRI, itTreeContent)
    End Sub
    ''' <summary>
    ''' iLastNCalls is a String here and is passed through unchanged.
    ''' </summary>
    Public Sub rszxMessagesGet(ByVal iLastNCalls As String, ByRef etMesg As RRX_MESGTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMessagesGet
        etMesg = New RRX_MESGTable
        pFUGR.RSZ_X_MESSAGES_GET(iLastNCalls, eSubrc, etMesg)
    End Sub
    ''' <summary>
    ''' Calls mFUGR directly, the same object pFUGR returns. The nine version and option strings are
    ''' written by the call, and four output tables are replaced first.
    ''' </summary>
    Public Sub rszxControlTextsGet(ByVal iLangu As String, ByVal iTextGroup As String, ByVal itParams As RSZ_X_CTG_IPARAMSTable, ByRef eFrontendMajorVersion As String, ByRef eFrontendMinorVersion As String, ByRef eFrontendRevision As String, ByRef eMaxFrontendMajorVersion As String, ByRef eMaxFrontendMinorVersion As String, ByRef eMaxFrontendRevision As String, ByRef eServerVersion As String, ByRef eShowFolders As String, ByRef eShowHistory As String, ByRef eUrlPrefix As String, ByRef etParams As RSZ_X_CTG_EPARAMSTable, ByRef etControlText As RSZ_X_CONTROL_TEXTTable, ByRef etOperator As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxControlTextsGet
        etControlText = New RSZ_X_CONTROL_TEXTTable
        etOperator = New RSZ_X_TREECONTENTTable
        etParams = New RSZ_X_CTG_EPARAMSTable
        etTreeStructure = New RSZ_X_TREESTRUCTURETable
        mFUGR.RSZ_X_CONTROL_TEXTS_GET(iLangu, iTextGroup, eFrontendMajorVersion, eFrontendMinorVersion, eFrontendRevision, eMaxFrontendMajorVersion, eMaxFrontendMinorVersion, eMaxFrontendRevision, eServerVersion, eShowFolders, eShowHistory, eSubrc, eUrlPrefix, etControlText, etOperator, etParams, etTreeStructure, itParams)
    End Sub
    ''' <summary>
    ''' Three Booleans become flags and the not-found answer is turned back; for example, iCheckName
    ''' True with iReturnDeftp False sends "X" and " ".
    ''' </summary>
    Public Sub rszxComponentExist(ByVal iCompId As String, ByVal iCompUid As String, ByVal iCheckName As Boolean, ByVal iReturnDeftp As Boolean, ByVal iReturnTxtLg As Boolean, ByRef eCompId As String, ByRef eCompUid As String, ByRef eComponentNotFound As Boolean, ByRef eDefTp As String, ByRef eInfoCube As String, ByRef eTxtLg As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentExist
        Dim iCheckName_tmp As String = CStr(IIf(iCheckName, "X", " "))
        Dim eComponentNotFound_tmp As String
        Dim iReturnDeftp_tmp As String = CStr(IIf(iReturnDeftp, "X", " "))
        Dim iReturnTxtLg_tmp As String = CStr(IIf(iReturnTxtLg, "X", " "))
        ' An empty string and "A" are constants placed between iCompUid and the two return flags.
        pFUGR.RSZ_X_COMPONENT_EXIST(iCheckName_tmp, iCompId, iCompUid, "", "A", iReturnDeftp_tmp, iReturnTxtLg_tmp, eCompId, eComponentNotFound_tmp, eCompUid, eDefTp, eInfoCube, eSubrc, eTxtLg)
        ' True only for an exact "X"; Nothing or " " gives False.
        eComponentNotFound = (eComponentNotFound_tmp = "X")
    End Sub
    ''' <summary>
    ''' Both output tables are replaced before the call; itParams goes last.
    ''' </summary>
    Public Sub rszxShapefilesDownload(ByVal itParams As RSZX_IPAR_SHAPE_DOWNLOADTable, ByRef etParams As RSZX_EPAR_SHAPE_DOWNLOADTable, ByRef etShapefileList As RSZX_SHAPEFILE_LISTTable, ByRef eSubrc As Integer) Implements IRZX0.rszxShapefilesDownload
        etParams = New RSZX_EPAR_SHAPE_DOWNLOADTable
        etShapefileList = New RSZX_SHAPEFILE_LISTTable

        pFUGR.RSZ_X_SHAPEFILES_DOWNLOAD(eSubrc, etParams, etShapefileList, itParams)
    End Sub
    ''' <summary>
    ''' iLimit passes as an Integer while the other filters are strings. Only etMemberList is
    ''' replaced; ctDep passes as the caller holds it.
    ''' </summary>
    Public Sub rszxMembersGet(ByVal iMemberExt As String, ByVal iIObjNm As String, ByVal iIObjTp As String, ByVal iInfoCube As String, ByVal iDateTo As String, ByVal iGiveAll As String, ByVal iLimit As Integer, ByRef eMoreMembersExist As Boolean, ByRef etMemberList As RSZ_X_MEMBER_LISTTable, ByRef ctDep As RSRDEPTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMembersGet
        etMemberList = New RSZ_X_MEMBER_LISTTable
        Dim eMoreMembersExist_tmp As String
        pFUGR.RSZ_X_MEMBERS_GET(iDateTo, iGiveAll, iInfoCube, iIObjNm, iIObjTp, iLimit, iMemberExt, "A", eMoreMembersExist_tmp, eSubrc, ctDep, etMemberList)
        ' True only when the call returns exactly "X".
        eMoreMembersExist = (eMoreMembersExist_tmp = "X")
    End Sub
    ''' <summary>
    ''' Both output tables are replaced before the call; the input table goes last.
    ''' </summary>
    Public Sub rszxHierlevelGet(ByVal itParams As RSZX_IPAR_HLVL_GETTable, ByRef etParams As RSZX_EPAR_HLVL_GETTable, ByRef etHValues As RSZX_HVALUESTable, ByRef eSubrc As Integer) Implements IRZX0.rszxHierlevelGet
        etHValues = New RSZX_HVALUESTable
        etParams = New RSZX_EPAR_HLVL_GETTable

        pFUGR.RSZ_X_HIERLEVEL_GET(eSubrc, etHValues, etParams, itParams)
    End Sub
    ''' <summary>
    ''' Only etParams and etTreeStructure are replaced; the four ct tables pass as the caller holds
    ''' them, rows included.
    ''' </summary>
    Public Sub rszxOpenTreeGet(ByVal itParams As RSZX_IPAR_OPEN_TREE_GETTable, ByRef etParams As RSZX_EPAR_OPEN_TREE_GETTable, ByRef ctAlerts As RSZ_X_TREECONTENTTable, ByRef ctNodesTree As RSBB_NODES_TREETable, ByRef ctRRI As RSZX_RRI_TREECONTENTTable, ByRef ctTreeContent As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenTreeGet
        etParams = New RSZX_EPAR_OPEN_TREE_GETTable
        etTreeStructure = New RSZ_X_TREESTRUCTURETable

        pFUGR.RSZ_X_OPEN_TREE_GET(eSubrc, ctAlerts, ctNodesTree, ctRRI, ctTreeContent, etParams, etTreeStructure, itParams)
    End Sub
    ''' <summary>
    ''' The single output table is replaced before the call.
    ''' </summary>
    Public Sub rszxNewUidGet(ByVal itParams As RSZX_IPAR_UID_GETTable, ByRef etParams As RSZX_EPAR_UID_GETTable, ByRef eSubrc As Integer) Implements IRZX0.rszxNewUidGet
        etParams = New RSZX_EPAR_UID_GETTable

        pFUGR.RSZ_X_NEW_UID_GET(eSubrc, etParams, itParams)
    End Sub
    ''' <summary>
    ''' etOperator is replaced before the call; no input is sent.
    ''' </summary>
    Public Sub rszxQueryDesignerInit(ByRef etOperator As RSZ_X_OPERATORTable, ByRef eSubrc As Integer) Implements IRZX0.rszxQueryDesignerInit
        etOperator = New RSZ_X_OPERATORTable
        pFUGR.RSZ_X_QUERY_DESIGNER_INIT(eSubrc, etOperator)
    End Sub
    ''' <summary>
    ''' "A" is a constant supplied here; eTimeStamp is written by the call, and the reload flag is
    ''' converted afterwards.
    ''' </summary>
    Public Sub rszxComponentTimestampChk(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iTimeStamp As String, ByRef eTimeStamp As String, ByRef eForceReload As Boolean, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentTimestampChk
        Dim eForceReload_tmp As String
        pFUGR.RSZ_X_COMPONENT_TIMESTAMP_CHK(iCompId, iCompUid, iGenUniId, "A", iTimeStamp, eForceReload_tmp, eSubrc, eTimeStamp)
        ' eForceReload is True only for an exact "X".
        eForceReload = (eForceReload_tmp = "X")
    End Sub
End Class
