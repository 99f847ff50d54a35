' Answers the IRZX0 calls from table files on disk. Most data-returning methods build fresh output
' tables and fill them with TableServices.TableFromFile, passing FileIsXML and a folder derived
' from DefaultPath, so both fields must be set before such a call and apply to every later one.
' rszxComponentGet loads all query tables of a component from one folder, then picks its UID from
' the component directory or, failing that, from the first reusable element of the requested
' template type. rszxSingleInfoObjectGet resolves an InfoObject together with its base
' characteristic and compound parts through the recursive GetInfoObjects. Lock, authority, delete
' and similar calls only report success, and the remaining calls show a message, break into the
' debugger or do nothing.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common

Public Class RZX0file
    Implements IRZX0

    ''' <summary>
    ''' Base folder for every file read in this class; rszxComponentGet may extend it by a template
    ''' subfolder, but only in a local copy, so this value is never changed here.
    ''' </summary>
    Public DefaultPath As String = ""

    Private Property SAPConnection As BExSAPConnection Implements IRZX0.SAPConnection
        Get
        End Get
        Set(ByVal value As BExSAPConnection)
        End Set
    End Property

    ''' <summary>
    ''' Passed as the first argument of every TableServices.TableFromFile call, so it governs all
    ''' file reads at once; it is read at call time, so changing it affects later calls only.
    ''' </summary>
    Public FileIsXML As Boolean = True

#Region "DesignerInit"

    ''' <summary>
    ''' Creates and clears a local table only; no field, output or shared state is touched.
    ''' </summary>
    Public Sub InitPrepare() Implements IRZX0.InitPrepare
        Dim t As New RZX0.RSZ_X_CTG_IPARAMSTable()
        t.Clear()
    End Sub

#End Region

#Region "SimulateQueryDesignerInit"
    ''' <summary>
    ''' Hands the operator table to BExCompatibility.OperatorTable and fills it from the
    ''' E_T_OPERATOR file; it carries no Implements clause, so it is reachable only through the
    ''' concrete RZX0file type, not through IRZX0.
    ''' </summary>
    Public Sub SimulateQueryDesignerInit()
        Dim tOpTree As New RZX0.RSZ_X_TREECONTENTTable()
        BExCompatibility.OperatorTable = tOpTree
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_OPERATOR", "RSZ_X_TREECONTENT", tOpTree)
    End Sub

#End Region

#Region "rszxInfoObjectsGet"
    ''' <summary>
    ''' iInfoCubeName is ignored: every cube gets the complete E_T_COB_PRO, E_T_IOBJ_CMP, E_T_DIMET
    ''' and E_T_IOBJ_HIE files, the same capability flags and text, and eSubrc 0.
    ''' </summary>
    Public Sub rszxInfoObjectsGet(ByVal iInfoCubeName As String, ByRef eTextLong As String, ByRef eCalculatedExist As Boolean, ByRef eRestrictedExist As Boolean, _
    ByRef eTemplatesExist As Boolean, ByRef esInfoProvCapabilities As RZX0.RSZ_X_INFOPROV_CAPABILITIES, ByRef etCobPro As RZX0.RSZ_X_COBPROTable, _
    ByRef etIObjCmp As RZX0.RSZ_X_IOBJ_CMPTable, ByRef etDimeT As RZX0.RSZ_X_DIMETTable, ByRef etIObjHier As RZX0.RSZ_X_IOBJ_HIETable, ByRef eSubrc As Integer) Implements IRZX0.rszxInfoObjectsGet
        ' Each output reference is replaced by a new table, so whatever table the caller passed in
        ' is not appended to.
        esInfoProvCapabilities = New RZX0.RSZ_X_INFOPROV_CAPABILITIES()
        etCobPro = New RZX0.RSZ_X_COBPROTable()
        etIObjCmp = New RZX0.RSZ_X_IOBJ_CMPTable()
        etDimeT = New RZX0.RSZ_X_DIMETTable()
        etIObjHier = New RZX0.RSZ_X_IOBJ_HIETable()

        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_COB_PRO", Nothing, etCobPro)
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_IOBJ_CMP", Nothing, etIObjCmp)
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_DIMET", Nothing, etDimeT)
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_IOBJ_HIE", Nothing, etIObjHier)

        ' Only these three capability fields are set; all others keep the values of a newly
        ' created RSZ_X_INFOPROV_CAPABILITIES.
        esInfoProvCapabilities.FILTER_EXIST = "X"
        esInfoProvCapabilities.INPUT_ALLOWED = "X"
        esInfoProvCapabilities.SHEET_EXIST = "X"

        ' The text and the three existence flags are fixed and do not depend on the file contents.
        eTextLong = "InfoCube created from File"
        eCalculatedExist = True
        eRestrictedExist = True
        eTemplatesExist = True
        eSubrc = 0
    End Sub

#End Region

#Region "Componentlocking"
    ''' <summary>
    ''' Authority check, dequeue and enqueue grant everything: they only set the return code to 0
    ''' and keep no lock state, and enqueue leaves eCanceled and etEltTask as the caller passed
    ''' them.
    ''' </summary>
    Public Sub rszxComponentAuthtyCheck(ByVal iActivity As String, ByVal iCompId As String, ByVal iCompType As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iInfoCubeName As String, ByRef eSubRc As Integer) Implements IRZX0.rszxComponentAuthtyCheck
        eSubRc = 0
    End Sub

    Public Sub rszxComponentDequeue(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iMode As String, ByRef eSubRc As Integer) Implements IRZX0.rszxComponentDequeue
        eSubRc = 0
    End Sub
    Public Sub rszxComponentEnqueue(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iMode As String, ByRef eCanceled As Boolean, ByRef etEltTask As RZX0.RSZ_X_ELTTASKTable, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentEnqueue
        eSubrc = 0
    End Sub
#End Region

#Region "BDN"

    ''' <summary>
    ''' Shows a message box and returns 100, the only code in this class besides 0 and the not-found
    ''' code 1 of rszxSingleInfoObjectGet.
    ''' </summary>
    Public Sub rszxBDNLaunch(ByRef itParams As RZX0.RSZX_IPAR_BDN_LAUNCHTable, ByRef etParams As RZX0.RSZX_EPAR_BDN_LAUNCHTable, ByRef eSubRc As Integer) Implements IRZX0.rszxBDNLaunch
        MsgBox("No documentation for from file!")
        eSubRc = 100
    End Sub
#End Region

#Region "WHERE-USED-List"
    ''' <summary>
    ''' Only shows a message box; no where-used rows are produced.
    ''' </summary>
    Public Sub rszxWhereUsedListGet(ByVal iEltUid As String, ByVal iIsQuery As Boolean, ByRef etWhereUsedInfo As RZX0.RSZ_X_WHERE_USED_INFOTable, ByRef eSubRc As Integer) Implements IRZX0.rszxWhereUsedListGet
        MsgBox("No reference list from file!")
    End Sub
#End Region

#Region "InfoObject-Browser/Validation"

    Public Sub rszxSingleInfoObjectGet(ByVal itInfoObjectNames As RZX0.RSZX_INFO_OBJECTTable, ByRef etCobPro As RZX0.RSZ_X_COBPROTable, ByRef etIObjCmp As RZX0.RSZ_X_IOBJ_CMPTable, ByRef eSubRc As Integer) Implements IRZX0.rszxSingleInfoObjectGet
    End Sub

    ''' <summary>
    ''' Get information about InfoObject(s)
    ''' </summary>
    ''' <param name="iInfoObjectName">Name of the info object</param>
    ''' <param name="eTextLong">Text</param>
    ''' <param name="etCobPro">Table of InfoObjects</param>
    ''' <param name="etIObjCmp">Table of InfoObjects</param>
    ''' <param name="eSubRc">Return Code</param>
    ''' <remarks>
    ''' iInfoObjectName is only a single name (not a mask)
    ''' </remarks>
    Public Sub rszxSingleInfoObjectGet(ByVal iInfoObjectName As String, ByRef eTextLong As String, ByRef etCobPro As RZX0.RSZ_X_COBPROTable, ByRef etIObjCmp As RZX0.RSZ_X_IOBJ_CMPTable, ByRef eSubRc As Integer) Implements IRZX0.rszxSingleInfoObjectGet
        ' The full files are read into local tables so that only the rows reachable from
        ' iInfoObjectName get copied into the outputs.
        Dim tCobProLocal As New RZX0.RSZ_X_COBPROTable()
        Dim tIObjCmpLocal As New RZX0.RSZ_X_IOBJ_CMPTable()
        ' The outputs are replaced first, so they come back empty even when the name is not found
        ' below.
        etCobPro = New RZX0.RSZ_X_COBPROTable()
        etIObjCmp = New RZX0.RSZ_X_IOBJ_CMPTable()
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_COB_PRO", Nothing, tCobProLocal)
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_IOBJ_CMP", Nothing, tIObjCmpLocal)
        ' Index of COB_PRO rows by IOBJNM, shared by this lookup and every recursion step;
        ' Hashtable.Item returns Nothing for an unknown key, which CType passes through as a
        ' Nothing row, while a Nothing key makes the lookup throw.
        Dim hIndexObject As Hashtable = TableServices.CreateHashIndex("IOBJNM", tCobProLocal)
        Dim r As RZX0.RSZ_X_COBPRO = CType(hIndexObject.Item(iInfoObjectName), RZX0.RSZ_X_COBPRO)

        ' Unknown name: return code 1, both output tables empty, and eTextLong left as the caller
        ' passed it.
        If r Is Nothing Then
            eSubRc = 1
            Return
        End If

        ' Text and success code come from the top-level row only; the recursive walk that follows
        ' adds that same row first, then its dependents.
        eTextLong = r.TXTLG
        eSubRc = 0

        '--- Recursively get the InfoObjects
        GetInfoObjects(iInfoObjectName, hIndexObject, tIObjCmpLocal, etCobPro, etIObjCmp)

    End Sub

    ''' <summary>
    ''' Get a list of InfoObjects
    ''' </summary>
    ''' <remarks>
    ''' Recursively get InfoObjects from CobPro and IObjCmp
    ''' </remarks>
    Private Sub GetInfoObjects(ByVal iInfoObjectName As String, ByVal iCobProIndex As Hashtable, ByVal itIObjCmp As RZX0.RSZ_X_IOBJ_CMPTable, ByVal ctCobPro As RZX0.RSZ_X_COBPROTable, ByVal ctIObjCmp As RZX0.RSZ_X_IOBJ_CMPTable)
        ' Depth-first walk: add this object's row, recurse into its base characteristic, then, for
        ' each compound row naming this object, add that row and recurse into its compound part.
        ' Example: if A has CHABASNM B and E_T_IOBJ_CMP holds the row A to C, ctCobPro receives A,
        ' then B with B's own dependents, then C, and ctIObjCmp receives the A to C row before any
        ' rows of C. A name with no COB_PRO row ends that branch silently, and an object reached
        ' along two paths is added once per path.
        Dim r As RZX0.RSZ_X_COBPRO = CType(iCobProIndex.Item(iInfoObjectName), RZX0.RSZ_X_COBPRO)
        If r Is Nothing Then
            Return
        End If

        ctCobPro.Add(r)

        ' An empty base name means there is no base, and a row naming itself as base would recurse
        ' forever; And evaluates both comparisons, which is harmless for strings.
        If r.CHABASNM <> "" And r.CHABASNM <> r.IOBJNM Then
            GetInfoObjects(r.CHABASNM, iCobProIndex, itIObjCmp, ctCobPro, ctIObjCmp)
        End If

        '--- Add IObjCmp ---
        For Each row As RZX0.RSZ_X_IOBJ_CMP In itIObjCmp
            ' The whole compound table is scanned at every step, so the work grows with the table
            ' size times the number of objects visited.
            If row.IOBJNM = iInfoObjectName Then
                ctIObjCmp.Add(row)
                GetInfoObjects(row.IOBJCMP, iCobProIndex, itIObjCmp, ctCobPro, ctIObjCmp)
            End If
        Next
    End Sub

#End Region

#Region "Query-Check"
    ''' <summary>
    ''' Only shows a message box; no check is performed.
    ''' </summary>
    Public Sub rszxQueryCheck(ByVal iCompUID As String, ByVal iExecutable As Boolean, ByVal iTables As Hashtable, ByRef eSubRc As Integer) Implements IRZX0.rszxQueryCheck
        MsgBox("No query check from file!")
    End Sub
#End Region

#Region "Attributes"

    ''' <summary>
    ''' Returns the whole attributes file whatever iChaBasNm and iInfoCube say, always with eSubrc
    ''' 0.
    ''' </summary>
    Public Sub rszxAttributesGet(ByVal iChaBasNm As String, ByVal iInfoCube As String, ByRef etAttributes As RZX0.RSZ_X_ATTRIBUTESTable, ByRef eSubrc As Integer) Implements IRZX0.rszxAttributesGet
        etAttributes = New RZX0.RSZ_X_ATTRIBUTESTable()
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_ATTRIBUTES", Nothing, etAttributes)
        eSubrc = 0
    End Sub

#End Region

#Region "Component-Functions"

    ''' <summary>
    ''' Nothing is deleted; success is reported regardless of input.
    ''' </summary>
    Sub rszxComponentDelete(ByVal iCompUid As String, ByVal iEnqMode As String, ByVal iDeleteVariables As Boolean, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentDelete
        eSubrc = 0
    End Sub


    ''' <summary>
    ''' Echoes the given IDs back and always reports the component as not found with eSubrc 0;
    ''' eDefTp, eInfoCube and eTxtLg stay as the caller passed them.
    ''' </summary>
    Sub rszxComponentExist(ByVal iCompId As String, ByVal iCompUid As String, ByVal iCheckName As Boolean, ByVal iReturnDeftp As Boolean, ByVal iReturnTxtLg As Boolean, ByRef eCompId As String, ByRef eCompUid As String, ByRef eComponentNotFound As Boolean, ByRef eDefTp As String, ByRef eInfoCube As String, ByRef eTxtLg As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentExist
        eCompUid = iCompUid
        eCompId = iCompId
        eComponentNotFound = True
        eSubrc = 0
    End Sub

    ''' <summary>
    ''' Reads a component from files.
    ''' </summary>
    Public Sub rszxComponentGet(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iWithTemplates As Boolean, ByVal iTemplateType As String, ByVal iByInfoCube As String, ByVal iVariableInfoObject As String, ByVal iVariableTypes As String, ByRef eCompUid As String, ByRef eBackupExists As Boolean, ByRef eTables As Hashtable, ByRef eSubrc As Integer, Optional ByVal iQDVersion As String = "") Implements IRZX0.rszxComponentGet

        ' Loads the fourteen query tables of one component from a single folder, publishes them in
        ' eTables under their IRZX0.QueryTableName keys, and works out eCompUid; iGenUniId,
        ' iWithTemplates, iByInfoCube, the two variable filters and iQDVersion are not used.
        Dim eltDirEntry As RZX0.RSZ_X_ELTDIR
        Dim directoryEntry As RZX0.RSZ_X_COMPDIR
        Dim tCalc As New RZX0.RSZ_X_CALCTable()
        Dim tCel As New RZX0.RSZ_X_CELTable()
        Dim tComdir As New RZX0.RSZ_X_COMPDIRTable()
        Dim tCompIC As New RZX0.RSZ_X_COMPICTable()
        Dim tEltAttr As New RZX0.RSZ_X_ELTATTRTable()
        Dim tEltDir As New RZX0.RSZ_X_ELTDIRTable()
        Dim tEltPrio As New RZX0.RSZ_X_ELTPRIOTable()
        Dim tEltProp As New RZX0.RSZ_X_ELTPROPTable()
        Dim tEltXRef As New RZX0.RSZ_X_ELTXREFTable()
        Dim tHierInfo As RZX0.RSZ_X_HIER_INFOTable
        Dim tRange As New RZX0.RSZ_X_RANGETable()
        Dim tSelekt As New RZX0.RSZ_X_SELECTTable()
        Dim tUID As RZX0.RSZ_X_UID_SERVERTable
        Dim tVar As New RZX0.RSZ_X_VARTable()

        tUID = New RZX0.RSZ_X_UID_SERVERTable()
        tHierInfo = New RZX0.RSZ_X_HIER_INFOTable()

        ' Local copy, so the template subfolder added below does not change DefaultPath for later
        ' calls.
        Dim defaultPathLocal As String = DefaultPath

        '---
        eTables = New Hashtable()
        ' Each key is used once, since Hashtable.Add throws on a repeated key; eTables is always a
        ' new Hashtable, so any table passed in by the caller is discarded.
        eTables.Add(IRZX0.QueryTableName.RszCalc, tCalc)
        eTables.Add(IRZX0.QueryTableName.RszCell, tCel)
        eTables.Add(IRZX0.QueryTableName.RszCompDir, tComdir)
        eTables.Add(IRZX0.QueryTableName.RszCompIc, tCompIC)
        eTables.Add(IRZX0.QueryTableName.RszEltAttr, tEltAttr)
        eTables.Add(IRZX0.QueryTableName.RszEltDir, tEltDir)
        eTables.Add(IRZX0.QueryTableName.RszEltPrio, tEltPrio)
        eTables.Add(IRZX0.QueryTableName.RszEltProp, tEltProp)
        eTables.Add(IRZX0.QueryTableName.RszEltXRef, tEltXRef)
        eTables.Add(IRZX0.QueryTableName.RszRange, tRange)
        eTables.Add(IRZX0.QueryTableName.RszSelect, tSelekt)
        eTables.Add(IRZX0.QueryTableName.RszVar, tVar)
        eTables.Add(IRZX0.QueryTableName.RszUidServer, tUID)
        eTables.Add(IRZX0.QueryTableName.RszHierInfo, tHierInfo)

        ' Any template type other than "REP" reads from a subfolder of that name: with DefaultPath
        ' "base" and type "ABC" the files come from "base\ABC"; an empty type leaves the folder
        ' unchanged because Path.Combine ignores an empty second part.
        If iTemplateType <> "REP" Then
            defaultPathLocal = System.IO.Path.Combine(defaultPathLocal, iTemplateType)
        End If

        '--- Get everything from the superfile ----
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_CALC", "RSZ_X_CALC", tCalc)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_CELL", "RSZ_X_CEL", tCel)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_COMPDIR", "RSZ_X_COMPDIR", tComdir)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_COMPIC", "RSZ_X_COMPIC", tCompIC)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_ELTATTR", "RSZ_X_ELTATTR", tEltAttr)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_ELTDIR", "RSZ_X_ELTDIR", tEltDir)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_ELTPRIO", "RSZ_X_ELTPRIO", tEltPrio)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_ELTPROP", "RSZ_X_ELTPROP", tEltProp)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_ELTXREF", "RSZ_X_ELTXREF", tEltXRef)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_RANGE", "RSZ_X_RANGE", tRange)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_SELECT", "RSZ_X_SELECT", tSelekt)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_VAR", "RSZ_X_VAR", tVar)
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "C_T_UID_SERVER", "RSZ_X_UID_SERVER", tUID)
        ' Hierarchy info is the only E_T_ file read here; all the other tables come from C_T_
        ' files in the same folder.
        TableServices.TableFromFile(FileIsXML, defaultPathLocal, "E_T_HIER_INFO", "RSZ_X_HIER_INFO", tHierInfo)

        ' Search the directory only when a name or UID is given; VB compares Nothing equal to "",
        ' so Nothing counts as not given.
        If iCompId <> "" OrElse iCompUid <> "" Then
            '--- If you have a CompUid, don't use CompID
            If iCompUid <> "" Then
                ' With a UID given, iCompId is overwritten by a fixed literal before the loop, so
                ' a row is picked by its COMPUID unless some row's COMPID equals that literal.
                iCompId = "#*!'+ ,"
            End If

            ' The first matching directory row wins; with only iCompId given, a row whose COMPUID
            ' is empty also matches the empty iCompUid.
            For Each directoryEntry In tComdir
                If directoryEntry.COMPID = iCompId OrElse directoryEntry.COMPUID = iCompUid Then
                    eCompUid = directoryEntry.COMPUID
                    Exit For
                End If
            Next
        End If

        ' eCompUid is written only on a match, so this fallback runs when nothing matched and the
        ' caller passed eCompUid empty or Nothing; it takes the first element with REUSABLE "X"
        ' whose DEFTP equals iTemplateType. If neither search finds a row, eCompUid keeps the
        ' caller's value.
        If eCompUid = "" Then
            For Each eltDirEntry In tEltDir
                If eltDirEntry.REUSABLE = "X" And eltDirEntry.DEFTP = iTemplateType Then
                    eCompUid = eltDirEntry.ELTUID
                    Exit For
                End If
            Next
        End If

        ' No backup is ever reported for components read from files.
        eBackupExists = False
    End Sub

#End Region

#Region "Component-Name/Validation"
    ''' <summary>
    ''' This and every other method whose body is only Debugger.Break break into the debugger and
    ''' set none of their outputs.
    ''' </summary>
    Public Sub rszxComponentNameCheck(ByVal iCompId As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentNameCheck
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "DocuURL"
    Public Sub rszxDocuUrlGet(ByVal iTLogo As String, ByVal iObjnm As String, ByRef eURL As String) Implements IRZX0.rszxDocuUrlGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "ComponentSetNew"
    ''' <summary>
    ''' Reports success but produces no eGenUniId; iTables is not stored anywhere.
    ''' </summary>
    Public Sub rszxComponentSetNew(ByVal iCompUid As String, ByVal iCopyMode As String, ByVal iLanguage As String, ByVal iRole As String, ByVal iNode As String, ByVal iTables As Hashtable, ByRef eGenUniId As String, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentSetNew
        eSubrc = 0
    End Sub
#End Region

#Region "CTG"
    Public Sub rszxControlTextsGet(ByVal iLangu As String, ByVal iTextGroup As String, ByVal itParams As RZX0.RSZ_X_CTG_IPARAMSTable, ByRef eFrontendMajorVersion As String, ByRef eFrontendMinorVersion As String, ByRef eFrontendRevision As String, ByRef eMaxFrontendMajorVersion As String, ByRef eMaxFrontendMinorVersion As String, ByRef eMaxFrontendRevision As String, ByRef eServerVersion As String, ByRef eShowFolders As String, ByRef eShowHistory As String, ByRef eUrlPrefix As String, ByRef etParams As RZX0.RSZ_X_CTG_EPARAMSTable, ByRef etControlText As RZX0.RSZ_X_CONTROL_TEXTTable, ByRef etOperator As RZX0.RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RZX0.RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxControlTextsGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "GeoInfo"
    Public Sub rszxGeoCoordsGet(ByVal itParams As RZX0.RSZX_IPAR_GEO_COORD_GETTable, ByRef etParams As RZX0.RSZX_EPAR_GEO_COORD_GETTable, ByRef etGeoCoord As RZX0.RSZX_GEO_COORDTable, ByRef eSubrc As Integer) Implements IRZX0.rszxGeoCoordsGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "Hierlevel"
    Public Sub rszxHierlevelGet(ByVal itParams As RZX0.RSZX_IPAR_HLVL_GETTable, ByRef etParams As RZX0.RSZX_EPAR_HLVL_GETTable, ByRef etHValues As RZX0.RSZX_HVALUESTable, ByRef eSubrc As Integer) Implements IRZX0.rszxHierlevelGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "HierNodeProps"
    Public Sub rszxHiernodePropGet(ByVal itParams As RZX0.RSZX_IPAR_HIER_PROP_GETTable, ByRef etParams As RZX0.RSZX_EPAR_HIER_PROP_GETTable, ByRef eSubrc As Integer) Implements IRZX0.rszxHiernodePropGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "Info4selector"
    Public Sub rszxInfo4SelectorGet(ByVal itParams As RZX0.RSZX_IPAR_I4SEL_GETTable, ByRef etParams As RZX0.RSZX_EPAR_I4SEL_GETTable, ByRef etAttributes As RZX0.RSZX_ATTRIBUTETable, ByRef etHierarchies As RZX0.RSZX_HIERARCHYTable, ByRef eSubrc As Integer) Implements IRZX0.rszxInfo4SelectorGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "InfoCubesGet"
    Public Sub rszxInfoCubesGet(ByVal itParams As RZX0.RSZX_IPAR_IC_LIST_GETTable, ByRef etParams As RZX0.RSZX_EPAR_IC_LIST_GETTable, ByRef etInfoCubeF4 As RZX0.RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RZX0.RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxInfoCubesGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "MembersGet"
    
    Public Sub rszxMembersGet(ByVal iMemberExt As String, ByVal iIObjNm As String, ByVal iIObjTp As String, ByVal iInfoCube As String, ByVal iDateTo As String, ByVal iGiveAll As String, ByVal iLimit As Integer, _
                                   ByRef eMoreMembersExist As Boolean, ByRef etMemberList As RZX0.RSZ_X_MEMBER_LISTTable, ByRef ctDep As RZX0.RSRDEPTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMembersGet
        System.Diagnostics.Debugger.Break()
    End Sub

#End Region

#Region "Message"
    Sub rszxMessageHelpGet(ByVal iMsgClass As String, ByVal iMsgNumber As String, ByVal iMsgVar1 As String, ByVal iMsgVar2 As String, ByVal iMsgVar3 As String, ByVal iMsgVar4 As String, ByRef etHtml As RZX0.HTMLLINETable, ByRef eSubrc As Integer) Implements IRZX0.rszxMessageHelpGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "Messages"
    Sub rszxMessagesGet(ByVal iLastNCalls As String, ByRef etMesg As RZX0.RRX_MESGTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMessagesGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "MultiMemberText"
    Public Sub rszxMultiMemberTextGet(ByVal itParams As RZX0.RSZX_IPAR_MMTEXT_GETTable, ByRef etParams As RZX0.RSZX_EPAR_MMTEXT_GETTable, ByRef ctMembers As RZX0.RSZX_MEMBERTable, ByRef ctDep As RZX0.RSRDEPTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMultiMemberTextGet
    End Sub
#End Region

#Region "MemberText"

    Sub rszxMemberTextGet(ByVal iObjNm As String, ByVal iMemberExt As String, ByVal iMemberInt As String, ByRef eMemberExt As String, ByRef eMemberInt As String, ByVal iCheckExistance As String, ByVal iLangu As String, ByVal iSelTp As String, ByRef eTxtLg As String, ByRef eTxtSh As String, ByVal itParams As RZX0.RSZX_IPAR_MEMBER_TEXT_GETTable, ByRef etParams As RZX0.RSZX_EPAR_MEMBER_TEXT_GETTable, ByRef ctDep As RZX0.RSRDEPTable, ByRef eSubrc As Integer) Implements IRZX0.rszxMemberTextGet
    End Sub

#End Region

#Region "NewUidGet"
    Sub rszxNewUidGet(ByVal itParams As RZX0.RSZX_IPAR_UID_GETTable, ByRef etParams As RZX0.RSZX_EPAR_UID_GETTable, ByRef eSubrc As Integer) Implements IRZX0.rszxNewUidGet
        System.Diagnostics.Debugger.Break()
    End Sub

#End Region

#Region "OpenDelete"
    Public Sub rszxOpenDelete(ByVal itParams As RZX0.RSZX_IPAR_OPEN_DELETETable, ByVal itAlerts As RZX0.RSZ_X_TREECONTENTTable, ByVal itNodesTree As RZX0.RSBB_NODES_TREETable, ByVal itRRI As RZX0.RSZX_RRI_TREECONTENTTable, ByVal itTreeContent As RZX0.RSZ_X_TREECONTENTTable, ByRef etParams As RZX0.RSZX_EPAR_OPEN_DELETETable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenDelete
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "OpenFind"
    Public Sub rszxOpenFind(ByVal itParams As RZX0.RSZX_IPAR_OPEN_FINDTable, ByRef etParams As RZX0.RSZX_EPAR_OPEN_FINDTable, ByRef etAlerts As RZX0.RSZ_X_TREECONTENTTable, ByRef etRRI As RZX0.RSZX_RRI_TREECONTENTTable, ByRef etNodesTree As RZX0.RSBB_NODES_TREETable, ByRef etTreeContent As RZX0.RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RZX0.RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenFind
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "OpenPropTxtGet"
    Public Sub rszxOpenPropTxtGet(ByVal itParams As RZX0.RSZX_IPAR_OPEN_PROP_GETTable, ByVal itAlerts As RZX0.RSZ_X_TREECONTENTTable, ByVal itNodesTree As RZX0.RSBB_NODES_TREETable, ByVal itRRI As RZX0.RSZX_RRI_TREECONTENTTable, ByVal itTreeContent As RZX0.RSZ_X_TREECONTENTTable, ByRef etParams As RZX0.RSZX_EPAR_OPEN_PROP_GETTable, ByRef etPropTxt As RZX0.RSZX_PROP_TEXTSTable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenPropTxtGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "OpenTreeGet"
    Public Sub rszxOpenTreeGet(ByVal itParams As RZX0.RSZX_IPAR_OPEN_TREE_GETTable, ByRef etParams As RZX0.RSZX_EPAR_OPEN_TREE_GETTable, ByRef ctAlerts As RZX0.RSZ_X_TREECONTENTTable, ByRef ctNodesTree As RZX0.RSBB_NODES_TREETable, ByRef ctRRI As RZX0.RSZX_RRI_TREECONTENTTable, ByRef ctTreeContent As RZX0.RSZ_X_TREECONTENTTable, ByRef etTreeStructure As RZX0.RSZ_X_TREESTRUCTURETable, ByRef eSubrc As Integer) Implements IRZX0.rszxOpenTreeGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "Query Designer Operator"
    ''' <summary>
    ''' Query Designer Init
    ''' </summary>
    Public Sub rszxQueryDesignerInit(ByRef etOperator As RZX0.RSZ_X_OPERATORTable, ByRef eSubrc As Integer) Implements IRZX0.rszxQueryDesignerInit
        ' Reads E_T_OPERATOR_40, a different file from the E_T_OPERATOR file that
        ' SimulateQueryDesignerInit loads, into a fresh operator table.
        etOperator = New RZX0.RSZ_X_OPERATORTable()
        TableServices.TableFromFile(FileIsXML, DefaultPath, "E_T_OPERATOR_40", Nothing, etOperator)
        eSubrc = 0
    End Sub
#End Region

#Region "Shapefiles"
    Public Sub rszxShapefilesDownload(ByVal itParams As RZX0.RSZX_IPAR_SHAPE_DOWNLOADTable, ByRef etParams As RZX0.RSZX_EPAR_SHAPE_DOWNLOADTable, ByRef etShapefileList As RZX0.RSZX_SHAPEFILE_LISTTable, ByRef eSubrc As Integer) Implements IRZX0.rszxShapefilesDownload
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "ValuesGet"
    Public Sub rszxValuesGet(ByVal itParams As RZX0.RSZX_IPAR_VAL_GETTable, ByVal itAttriNm As RZX0.RSZX_ATTRINMTable, ByVal itSelOpt As RZX0.RSZX_SELOPTTable, ByRef etParams As RZX0.RSZX_EPAR_VAL_GETTable, ByRef etAtrValues As RZX0.RSZX_VALUESTable, ByRef etValues As RZX0.RSZX_CHAVLKEYTEXTTable, ByRef eSubrc As Integer) Implements IRZX0.rszxValuesGet
        ' Fixed key and text pairs: each even index holds a key and the following index holds its
        ' text.
        Dim Table As String() = {"DE", "Deutschland", "EN", "England", "FR", "Frankreich", "CA", "Kanada", "USA", "Amerika"}

        ' All inputs are ignored; etParams and etAtrValues come back new and empty, and only
        ' etValues gets rows.
        etParams = New RZX0.RSZX_EPAR_VAL_GETTable()
        etAtrValues = New RZX0.RSZX_VALUESTable()
        etValues = New RZX0.RSZX_CHAVLKEYTEXTTable()

        Dim i As Integer
        Dim row As RZX0.RSZX_CHAVLKEYTEXT

        ' Step 2 visits the keys only: i = 0 uses Table(0) as key and Table(1) as text, and i = 8
        ' is the last step, using Table(8) and Table(9), so the ten entries yield five rows.
        For i = 0 To Table.Length - 1 Step 2
            row = New RZX0.RSZX_CHAVLKEYTEXT()
            ' The same key goes into all four value fields, internal and external alike.
            row.CHAVL = Table(i)
            row.CHAVL_EXT = Table(i)
            row.CHAVL_EXT_NC = Table(i)
            row.CHAVL_NC = Table(i)
            row.TEXT = Table(i + 1)

            etValues.Add(row)
        Next
    End Sub
#End Region

#Region "Variables"
    Sub rszxVariablesGet(ByVal itParams As RZX0.RSZX_IPAR_VAR_GETTable, ByRef etParams As RZX0.RSZX_EPAR_VAR_GETTable, ByRef etDateVars As RZX0.RSZX_VARIABLESTable, ByRef etHierVars As RZX0.RSZX_VARIABLESTable, ByRef etHNodeVars As RZX0.RSZX_VARIABLESTable, ByRef etValueVars As RZX0.RSZX_VARIABLESTable, ByRef etVersVars As RZX0.RSZX_VARIABLESTable, ByRef eSubrc As Integer) Implements IRZX0.rszxVariablesGet
        System.Diagnostics.Debugger.Break()
    End Sub
#End Region

#Region "rszxQueryGet"
    Public Sub rszxQueryGet(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByRef eCompUid As String, ByRef eSubRc As Integer, ByRef etDim As RZX0.RRX_DIMTable, ByRef etMem As RZX0.RRX_MEMTable, ByRef etAtr As RZX0.RRX_ATRTable, ByRef etCel As RZX0.RRX_CELTable, ByRef etCon As RZX0.RRX_CONTable, ByRef etFac As RZX0.RRX_FACTable, ByRef etMap As RZX0.RSZX_MAPTable, ByRef etProperties As RZX0.RRX_PROPERTIESTable, Optional ByVal iCheckMode As Boolean = False) Implements IRZX0.rszxQueryGet

    End Sub

#End Region

#Region "rszxComponentTimestampChk"
    ''' <summary>
    ''' Always sets eForceReload to True and the return code to 0 whatever timestamp is passed, and
    ''' leaves eTimeStamp as the caller passed it.
    ''' </summary>
    Public Sub rszxComponentTimestampChk(ByVal iCompId As String, ByVal iCompUid As String, ByVal iGenUniId As String, ByVal iTimeStamp As String, ByRef eTimeStamp As String, ByRef eForceReload As Boolean, ByRef eSubrc As Integer) Implements IRZX0.rszxComponentTimestampChk
        eSubrc = 0
        eForceReload = True
    End Sub

#End Region

End Class
