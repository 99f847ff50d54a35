Imports System.Runtime.InteropServices
Imports dramevel.bi.et.Communication.RZX0

''' <summary>
''' Contract for the query-design remote calls. Nearly every member is a Sub that returns results
''' through ByRef parameters and status through eSubrc, so an expression passed for a ByRef argument
''' compiles but its result is lost.
''' </summary>
Public Interface IRZX0

    ''' <summary>
    ''' It has no parameters and no result, so any effect shows only through later calls on the same
    ''' object.
    ''' </summary>
    Sub InitPrepare()

    ''' <summary>
    ''' Die SAP Connection (als Interface), also die genaue
    ''' Verbindung zu einem SAP System.
    ''' </summary>
    Property SAPConnection() As BExSAPConnection

    ''' <summary>
    ''' One call fills ten outputs: three Boolean flags, a capability structure and four tables. All
    ''' of them share the single eSubrc status.
    ''' </summary>
    Sub rszxInfoObjectsGet(ByVal iInfoCubeName As String, ByRef eTextLong As String, ByRef eCalculatedExist As [Boolean], ByRef eRestrictedExist As [Boolean], ByRef eTemplatesExist As [Boolean], ByRef esInfoProvCapabilities As RZX0.RSZ_X_INFOPROV_CAPABILITIES, ByRef etCobPro As RZX0.RSZ_X_COBPROTable, ByRef etIObjCmp As RZX0.RSZ_X_IOBJ_CMPTable, ByRef etDimeT As RZX0.RSZ_X_DIMETTable, ByRef etIObjHier As RZX0.RSZ_X_IOBJ_HIETable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' It takes the same iCompId, iCompUid, iGenUniId and iMode as rszxComponentEnqueue, but it has
    ''' no eCanceled or task table output.
    ''' </summary>
    Sub rszxComponentDequeue(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iMode As String, ByRef eSubrc As Integer)

    ''' <summary>
    ''' Anlegen von Sperrn
    ''' </summary>
    Sub rszxComponentEnqueue(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iMode As String, ByRef eCanceled As [Boolean], ByRef etEltTask As RZX0.RSZ_X_ELTTASKTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' iTimeStamp is ByVal and eTimeStamp is ByRef, so the caller's input value is never
    ''' overwritten. eForceReload is reported separately from eSubrc.
    ''' </summary>
    Sub rszxComponentTimestampChk(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iTimeStamp As String, ByRef eTimeStamp As String, ByRef eForceReload As [Boolean], ByRef eSubrc As Integer)
    ''' <summary>
    ''' Launch des BDNs
    ''' </summary>
    Sub rszxBDNLaunch(ByRef itParams As RSZX_IPAR_BDN_LAUNCHTable, ByRef etParams As RSZX_EPAR_BDN_LAUNCHTable, ByRef eSubRc As Integer)
    Sub rszxWhereUsedListGet(ByVal iEltUid As String, ByVal iIsQuery As Boolean, ByRef etWhereUsedInfo As RSZ_X_WHERE_USED_INFOTable, ByRef eSubRc As Integer)
    Sub rszxSingleInfoObjectGet(ByVal iInfoObjectName As String, ByRef eTextLong As String, ByRef etCobPro As RSZ_X_COBPROTable, ByRef etIObjCmp As RSZ_X_IOBJ_CMPTable, ByRef eSubRc As Integer)
    ''' <summary>
    ''' This overload takes a table of names and has no eTextLong output. The compiler picks between
    ''' the two forms by the type of the first argument: String or RSZX_INFO_OBJECTTable.
    ''' </summary>
    Sub rszxSingleInfoObjectGet(ByVal itInfoObjectNames As RSZX_INFO_OBJECTTable, ByRef etCobPro As RSZ_X_COBPROTable, ByRef etIObjCmp As RSZ_X_IOBJ_CMPTable, ByRef eSubRc As Integer)

    ''' <summary>
    ''' Get geo coordinates of a given member by Open Data Design and fill it into the structure it_geo_coord.
    ''' The given member can be translated into geo_coordinates by BW Master Data and the value of the function moduel is '' only if this can be processed.
    ''' In other conditions the function module is not successful (value<>''), e.g. 
    ''' - The given member is a base member like 'New York City, 1234567' as a city can have more than one geo coordinates, and we have both city attribute and city_key attribute
    ''' - The given member is a value and not a member of hierarchy under the info object
    ''' - The given member is not unique. E.g. hamburger(MD) is a high node and gamburger(MD) is a low node for ship_state. hamburger(MD) (high node); gamburger(MD) (low node) 
    ''' </summary>
    ''' <param name="itParams">Input Parameter for Function rszxGeoCoordsGet (Table)</param>
    ''' <param name="etParams">Export Parameter for Function rszxGeoCoordsGet (Table)</param>
    ''' <param name="etGeoCoord">Table of geo coordinates of a given member (Table)</param>
    Sub rszxGeoCoordsGet(ByVal itParams As RSZX_IPAR_GEO_COORD_GETTable, ByRef etParams As RSZX_EPAR_GEO_COORD_GETTable, ByRef etGeoCoord As RSZX_GEO_COORDTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' It follows the table-in, table-out pattern: itParams is ByVal, while etParams and the result
    ''' tables are ByRef.
    ''' </summary>
    Sub rszxInfo4SelectorGet(ByVal itParams As RSZX_IPAR_I4SEL_GETTable, ByRef etParams As RSZX_EPAR_I4SEL_GETTable, ByRef etAttributes As RSZX_ATTRIBUTETable, ByRef etHierarchies As RSZX_HIERARCHYTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' Überprüfung einer einzelnen Query
    ''' </summary>
    Sub rszxQueryCheck(ByVal iCompUID As String, ByVal iExecutable As [Boolean], ByVal iTables As Hashtable, ByRef eSubRc As Integer)
    ''' <summary>
    ''' Aufruf des Query DEsigners
    ''' </summary>
    Sub rszxQueryGet(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByRef eCompUid As String, ByRef eSubRc As Integer, ByRef etDim As RRX_DIMTable, ByRef etMem As RRX_MEMTable, ByRef etAtr As RRX_ATRTable, ByRef etCel As RRX_CELTable, ByRef etCon As RRX_CONTable, ByRef etFac As RRX_FACTable, ByRef etMap As RSZX_MAPTable, ByRef etProperties As RRX_PROPERTIESTable, Optional ByVal iCheckMode As Boolean = False)
    ''' <summary>
    ''' Lesen einer Komponente
    ''' </summary>
    Sub rszxComponentGet(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iWithTemplates As Boolean, ByVal iTemplateType As String, ByVal iByInfoCube As String, ByVal iVariableInfoObject As String, ByVal iVariableTypes As String, ByRef eCompUid As String, ByRef eBackupExists As [Boolean], ByRef eTables As Hashtable, ByRef eSubrc As Integer, Optional ByVal iQDVersion As String = "")
    ''' <summary>
    ''' Setzen einer neuen Komponente
    ''' </summary>
    Sub rszxComponentSetNew(ByVal iCompUid As String, ByVal iCopyMode As String, ByVal iLanguage As String, ByVal iRole As String, ByVal iNode As String, ByVal iTables As Hashtable, ByRef eGenUniId As String, ByRef eSubrc As Integer)
    ''' <summary>
    ''' Öffnen des Hilfekonzeptes
    ''' </summary>
    Sub rszxDocuUrlGet(ByVal iTLogo As String, ByVal iObjnm As String, ByRef eURL As String)
    ''' <summary>
    ''' Lesen der Werte
    ''' </summary>
    Sub rszxValuesGet(ByVal itParams As RSZX_IPAR_VAL_GETTable, ByVal itAttriNm As RSZX_ATTRINMTable, ByVal itSelOpt As RSZX_SELOPTTable, ByRef etParams As RSZX_EPAR_VAL_GETTable, ByRef etAtrValues As RSZX_VALUESTable, ByRef etValues As RSZX_CHAVLKEYTEXTTable, ByRef eSubrc As Integer)

    ''' <summary>
    ''' Komponentenname prüfen
    ''' </summary>
    Sub rszxComponentNameCheck(ByVal iCompId As String, ByRef eSubrc As Integer)

    ''' <summary>
    ''' Five outputs share the type RSZX_VARIABLESTable. Passing one variable for two of them makes
    ''' both ByRef slots alias the same storage, so use five distinct variables.
    ''' </summary>
    Sub rszxVariablesGet(ByVal itParams As RSZX_IPAR_VAR_GETTable, ByRef etParams As RSZX_EPAR_VAR_GETTable, ByRef etDateVars As RSZX_VARIABLESTable, ByRef etHierVars As RSZX_VARIABLESTable, ByRef etHNodeVars As RSZX_VARIABLESTable, ByRef etValueVars As RSZX_VARIABLESTable, ByRef etVersVars As RSZX_VARIABLESTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' etAlerts and etTreeContent share the type RSZ_X_TREECONTENTTable, so only their position in
    ''' the call tells them apart.
    ''' </summary>
    Sub rszxOpenFind(ByVal itParams As RSZX_IPAR_OPEN_FINDTable, ByRef etParams As RSZX_EPAR_OPEN_FINDTable, ByRef etAlerts As RSZ_X_TREECONTENTTable, ByRef etRRI As RSZX_RRI_TREECONTENTTable, ByRef etNodesTree As RSBB_NODES_TREETable, ByRef etTreeContent As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' Lesen des Hilfe-Textes einer Meldung
    ''' </summary>
    Sub rszxMessageHelpGet(ByVal iMsgClass As String, ByVal iMsgNumber As String, ByVal iMsgVar1 As String, ByVal iMsgVar2 As String, ByVal iMsgVar3 As String, ByVal iMsgVar4 As String, ByRef etHtml As HTMLLINETable, ByRef eSubrc As Integer)


    Sub rszxHiernodePropGet(ByVal itParams As RSZX_IPAR_HIER_PROP_GETTable, ByRef etParams As RSZX_EPAR_HIER_PROP_GETTable, ByRef eSubrc As Integer)

    ''' <summary>
    ''' rszxAttributesGet
    ''' </summary>
    ''' <param name="iChaBasNm">Characteristic Base Name</param>
    ''' <param name="iInfoCube">Info Cube</param>
    ''' <param name="etAttributes">Attribute Table</param>
    ''' <param name="eSubrc">Subroutine Return Code</param>
    Sub rszxAttributesGet(ByVal iChaBasNm As String, ByVal iInfoCube As String, ByRef etAttributes As RSZ_X_ATTRIBUTESTable, ByRef eSubrc As Integer)
    Sub rszxInfoCubesGet(ByVal itParams As RSZX_IPAR_IC_LIST_GETTable, ByRef etParams As RSZX_EPAR_IC_LIST_GETTable, ByRef etInfoCubeF4 As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer)
    Sub rszxComponentDelete(ByVal iCompUid As String, ByVal iEnqMode As String, ByVal iDeleteVariables As [Boolean], ByRef eSubrc As Integer)
    Sub rszxMultiMemberTextGet(ByVal itParams As RSZX_IPAR_MMTEXT_GETTable, ByRef etParams As RSZX_EPAR_MMTEXT_GETTable, ByRef ctMembers As RSZX_MEMBERTable, ByRef ctDep As RSRDEPTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' ByVal inputs and ByRef outputs are interleaved here: iCheckExistance, iLangu and iSelTp come
    ''' after eMemberExt and eMemberInt. Positional calls must keep this exact order, and named
    ''' arguments avoid mix-ups.
    ''' </summary>
    Sub rszxMemberTextGet(ByVal iObjNm As String, ByVal iMemberExt As String, ByVal iMemberInt As String, ByRef eMemberExt As String, ByRef eMemberInt As String, ByVal iCheckExistance As String, ByVal iLangu As String, ByVal iSelTp As String, ByRef eTxtLg As String, ByRef eTxtSh As String, ByVal itParams As RSZX_IPAR_MEMBER_TEXT_GETTable, ByRef etParams As RSZX_EPAR_MEMBER_TEXT_GETTable, ByRef ctDep As RSRDEPTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' The four tree tables are passed ByVal here, while rszxOpenTreeGet takes the same tables
    ''' ByRef.
    ''' </summary>
    Sub rszxOpenDelete(ByVal itParams As RSZX_IPAR_OPEN_DELETETable, ByVal itAlerts As RSZ_X_TREECONTENTTable, ByVal itNodesTree As RSBB_NODES_TREETable, ByVal itRRI As RSZX_RRI_TREECONTENTTable, ByVal itTreeContent As RSZ_X_TREECONTENTTable, ByRef etParams As RSZX_EPAR_OPEN_DELETETable, ByRef eSubrc As Integer)
    Sub rszxOpenPropTxtGet(ByVal itParams As RSZX_IPAR_OPEN_PROP_GETTable, ByVal itAlerts As RSZ_X_TREECONTENTTable, ByVal itNodesTree As RSBB_NODES_TREETable, ByVal itRRI As RSZX_RRI_TREECONTENTTable, ByVal itTreeContent As RSZ_X_TREECONTENTTable, ByRef etParams As RSZX_EPAR_OPEN_PROP_GETTable, ByRef etPropTxt As RSZX_PROP_TEXTSTable, ByRef eSubrc As Integer)
    Sub rszxMessagesGet(ByVal iLastNCalls As String, ByRef etMesg As RRX_MESGTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' Version parts come back as String, so comparing them as text orders "10" before "9". Convert
    ''' them before comparing.
    ''' </summary>
    Sub rszxControlTextsGet(ByVal iLangu As String, ByVal iTextGroup As String, ByVal itParams As RSZ_X_CTG_IPARAMSTable, ByRef eFrontendMajorVersion As String, ByRef eFrontendMinorVersion As String, ByRef eFrontendRevision As String, ByRef eMaxFrontendMajorVersion As String, ByRef eMaxFrontendMinorVersion As String, ByRef eMaxFrontendRevision As String, ByRef eServerVersion As String, ByRef eShowFolders As String, ByRef eShowHistory As String, ByRef eUrlPrefix As String, ByRef etParams As RSZ_X_CTG_EPARAMSTable, ByRef etControlText As RSZ_X_CONTROL_TEXTTable, ByRef etOperator As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer)

    ''' <summary>
    ''' eComponentNotFound is an output separate from eSubrc. eCompId and eCompUid come back even
    ''' though both were also passed in.
    ''' </summary>
    Sub rszxComponentExist(ByVal iCompId As String, ByVal iCompUid As String, ByVal iCheckName As [Boolean], ByVal iReturnDeftp As [Boolean], ByVal iReturnTxtLg As [Boolean], ByRef eCompId As String, ByRef eCompUid As String, ByRef eComponentNotFound As [Boolean], ByRef eDefTp As String, ByRef eInfoCube As String, ByRef eTxtLg As String, ByRef eSubrc As Integer)
    Sub rszxComponentAuthtyCheck(ByVal iInfoCube As String, ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iCompType As String, ByVal iActvt As String, ByRef eSubrc As Integer)
    ''' <summary>
    ''' Function zum Auslesen der Shapefiles.
    ''' Alle Shapefile Parameter werden über die Tabelle übergeben.
    ''' </summary>
    ''' <param name="itParams">Input Parameter Tabelle (RSZX_IPAR_SHAPE_DOWNLOADTable)</param>
    ''' <param name="etParams">Export Parameter Tabelle (RSZX_EPAR_SHAPE_DOWNLOADTable)</param>
    ''' <param name="etShapefileList">Liste mit allen Shapefiles (RSZX_SHAPEFILE_LISTTable)</param>
    ''' <param name="eSubrc">Subrc der Subroutine</param>
    Sub rszxShapefilesDownload(ByVal itParams As RSZX_IPAR_SHAPE_DOWNLOADTable, ByRef etParams As RSZX_EPAR_SHAPE_DOWNLOADTable, ByRef etShapefileList As RSZX_SHAPEFILE_LISTTable, ByRef eSubrc As Integer)
    ''' <summary>
    ''' ctDep is ByRef, so the implementation can read the table the caller passes and can also
    ''' replace it.
    ''' </summary>
    Sub rszxMembersGet(ByVal iMemberExt As String, ByVal iIObjNm As String, ByVal iIObjTp As String, ByVal iInfoCube As String, ByVal iDateTo As String, ByVal iGiveAll As String, ByVal iLimit As Integer, ByRef eMoreMembersExist As [Boolean], ByRef etMemberList As RSZ_X_MEMBER_LISTTable, ByRef ctDep As RSRDEPTable, ByRef eSubrc As Integer)
    Sub rszxHierlevelGet(ByVal itParams As RSZX_IPAR_HLVL_GETTable, ByRef etParams As RSZX_EPAR_HLVL_GETTable, ByRef etHValues As RSZX_HVALUESTable, ByRef eSubrc As Integer)

    ''' <summary>
    ''' The four tree tables are ByRef here, so the caller's instances can be filled or replaced.
    ''' rszxOpenDelete and rszxOpenPropTxtGet take the same tables ByVal.
    ''' </summary>
    Sub rszxOpenTreeGet(ByVal itParams As RSZX_IPAR_OPEN_TREE_GETTable, ByRef etParams As RSZX_EPAR_OPEN_TREE_GETTable, ByRef ctAlerts As RSZ_X_TREECONTENTTable, ByRef ctNodesTree As RSBB_NODES_TREETable, ByRef ctRRI As RSZX_RRI_TREECONTENTTable, ByRef ctTreeContent As RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer)
    Sub rszxNewUidGet(ByVal itParams As RSZX_IPAR_UID_GETTable, ByRef etParams As RSZX_EPAR_UID_GETTable, ByRef eSubrc As Integer)


    '' <summary>
    '' Anmeldung am QueryDesigner
    '' </summary>
    Sub rszxQueryDesignerInit(ByRef etOperator As RSZ_X_OPERATORTable, ByRef eSubrc As Integer)

    ''' <summary>
    ''' Each table has a distinct power of two, so values combine with Or and are tested with And.
    ''' For example, RszEltDir Or RszEltTxt is 1 + 2 = 3, and all sixteen together give 65535. A new
    ''' table needs the next free bit, 2 ^ 16 = 65536.
    ''' </summary>
    <Flags()> _
    Enum QueryTableName

        ''' <summary>
        ''' Bit 0, value 1.
        ''' </summary>
        RszEltDir = 2 ^ 0
        RszEltTxt = 2 ^ 1
        RszEltXRef = 2 ^ 2
        RszEltProp = 2 ^ 3
        RszEltPrio = 2 ^ 4
        ''' <summary>
        ''' This member has its own bit, value 32, separate from RszEltPrio at 16, so both can be
        ''' set together.
        ''' </summary>
        RszEltPrio_2 = 2 ^ 5
        RszEltAttr = 2 ^ 6
        RszCompDir = 2 ^ 7
        RszCompIc = 2 ^ 8
        RszSelect = 2 ^ 9
        RszRange = 2 ^ 10
        RszCalc = 2 ^ 11
        RszCell = 2 ^ 12
        RszVar = 2 ^ 13
        RszUidServer = 2 ^ 14
        ''' <summary>
        ''' Bit 15, value 32768, the highest bit in use.
        ''' </summary>
        RszHierInfo = 2 ^ 15
        ' The same tables under the names the query designer reads and writes them by.
        Cast_RSZ_X_ELTDIR = RszEltDir
        Cast_RSZ_X_ELTXREF = RszEltXRef
        Cast_RSZ_X_ELTPROP = RszEltProp
        Cast_RSZ_X_ELTPRIO = RszEltPrio
        Cast_RSZ_X_ELTPRIO_2 = RszEltPrio_2
        Cast_RSZ_X_ELTATTR = RszEltAttr
        Cast_RSZ_X_COMPDIR = RszCompDir
        Cast_RSZ_X_COMPIC = RszCompIc
        Cast_RSZ_X_SELECT = RszSelect
        Cast_RSZ_X_RANGE = RszRange
        Cast_RSZ_X_CALC = RszCalc
        Cast_RSZ_X_CEL = RszCell
        Cast_RSZ_X_VAR = RszVar
        Cast_RSZ_X_UID_SERVER = RszUidServer
        Cast_RSZ_X_HIER_INFO = RszHierInfo
        RSZELTTEXT = RszEltTxt
        RSZXVARV = RszVar
        RSZ_X_ELTPRIO = RszEltPrio
        ELTDIR = RszEltDir
        RszXEltattr = RszEltAttr
        RszXEltprop = RszEltProp
        RszXFormdef = RszCalc
        RszXFormula = RszCalc
        formula = RszCalc
        formula_line = RszCalc
        base_object = RszEltDir
        StructureMember = RszEltDir
        ZSTRUCT = RszEltDir
        SelectElement = RszSelect
        SelectParameter = RszEltProp
        RangeElement = RszRange
        d_RSZ_X_CEL = RszCell
        d_RSZ_X_CALC = RszCalc
        Variable = RszVar
        InfoObjectCatalogue = RszEltDir
        RSZQ_WHERE = RszSelect
        RSZQ_SELECT = RszSelect
        RSZQ_RANGEDESC = RszRange
        RKF = RszEltDir Or RszSelect
    End Enum
End Interface
