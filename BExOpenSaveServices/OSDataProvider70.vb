' Adapts the open/save dialog's requests to remote function calls on a back-end object repository,
' and converts the replies into the dialog's own node, check, property and history types. Each
' public member fills an input structure and calls one of the private RFC wrappers. A wrapper
' traces any connector failure and rethrows it as OSServerErrorException, and turns the return
' code and message table into a BExMessages list. Flags cross the boundary as ABAP strings ("X"
' for true) and modes, actions and check types as one-letter codes. Metadata for each object type,
' including its views and search attributes, is fetched once per type and cached under a lock, and
' node validation reads that cache.
Imports System.Globalization

Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.common.BExMsg

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE


''' -----------------------------------------------------------------------------
''' Project	 : BExOpenSaveServices
''' Class	 : Connectivity.OSDataProvider70 
''' 
''' -----------------------------------------------------------------------------
''' <summary>
'''   This is the actual OSService call class for implementing all the OSService
'''   functions
''' </summary>
''' -----------------------------------------------------------------------------
Friend Class OSDataProvider70
    Implements IOSDataProvider

#Region "members"

    ''' <summary>
    ''' Timestamp layout used in both directions: server LAST_CHANGED values are parsed with it, and
    ''' date search bounds are formatted with it. Both sides therefore use fourteen digits running
    ''' from year down to seconds.
    ''' </summary>
    Private Const gcDateAttrFormat As String = "yyyyMMddHHmmss"
    ''' <summary>
    ''' Cache of OSObjTypeInfo keyed by the object type's enum name (ToString). GetObjTypeInfo fills
    ''' it lazily and this class never clears it, so server metadata for a type is read once per
    ''' provider instance.
    ''' </summary>
    Private mObjTypeInfoCatalog As New Hashtable

#End Region 'Members

#Region "private methods"

#Region "conversions"

#Region "enumerations to ABAP string"

    ''' <summary>
    ''' Maps the alter action to the one-letter ACTION code of the alter-node call; any other action
    ''' becomes "?".
    ''' </summary>
    Private Function Action2String(ByVal pAction As OSAlterAction) As String
        Select Case pAction
            Case OSAlterAction.Create
                Return "C"
            Case OSAlterAction.Delete
                Return "D"
            Case OSAlterAction.Rename
                Return "R"
            Case Else
                Return "?"
        End Select
    End Function

    ''' <summary>
    ''' Produces the DISP_MODE code sent with node listings and used to filter view rows in
    ''' BuildViewInfoList; any other mode becomes "?".
    ''' </summary>
    Private Function Mode2String(ByVal pMode As OSMode) As String
        Select Case pMode
            Case OSMode.Open
                Return "O"
            Case OSMode.Save
                Return "S"
            Case Else
                Return "?"
        End Select
    End Function

    ''' <summary>
    ''' Inverse of Mode2String. An unknown code shows a message box and returns Nothing, which for
    ''' an enum is its zero value.
    ''' </summary>
    Private Function String2Mode(ByVal pString As String) As OSMode
        Select Case pString
            Case "O"
                Return OSMode.Open
            Case "S"
                Return OSMode.Save
            Case Else 'may not happen
                MsgBox("Invalid open mode")
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Produces the CHECK_TYPE code of the check call; only save and delete have codes, and
    ''' anything else becomes "?".
    ''' </summary>
    Private Function CheckType2String(ByVal pCheckType As OSCheckType) As String
        Select Case pCheckType
            Case OSCheckType.Save
                Return "S"
            Case OSCheckType.Delete
                Return "D"
            Case Else
                Return "?"
        End Select
    End Function
#End Region 'enumerations to ABAP string

#Region "object type strings"

    ''' <summary>
    ''' Type strings read from the server (node subobject types, where-used rows) pass through here;
    ''' the mapping itself lives in BExObjectConversions.
    ''' </summary>
    Private Function String2ObjectType(ByVal pString As String) As BExObjectType
        Return BExObjectConversions.ObjTypeString2ObjectType(pString)
    End Function

    Private Function ObjectType2String(ByVal pObjType As BExObjectType) As String
        Return BExObjectConversions.ObjType2ObjTypeString(pObjType)
    End Function
#End Region 'object type strings

    ''' <summary>
    ''' Produces the ATR_TYPE code of a search row: "D" for dates, "S" for strings, "?" otherwise.
    ''' </summary>
    Private Function AttrType2String(ByVal pAttrType As OSSearchAttrType) As String
        Select Case pAttrType
            Case OSSearchAttrType.DateVal
                Return "D"
            Case OSSearchAttrType.StringVal
                Return "S"
            Case Else
                Return "?"
        End Select
    End Function

    ''' <summary>
    ''' Unknown codes fall back to StringVal instead of failing, so an unexpected server attribute
    ''' type is still offered as a text attribute.
    ''' </summary>
    Private Function String2AttrType(ByVal pString As String) As OSSearchAttrType
        Select Case pString
            Case "D"
                Return OSSearchAttrType.DateVal
            Case "S"
                Return OSSearchAttrType.StringVal
            Case Else 'may not happen
                Return OSSearchAttrType.StringVal
        End Select
    End Function

    ''' <summary>
    ''' ABAP flags are blank for false, so Boolean2String(False) gives the empty string, never "0".
    ''' </summary>
    Private Function Boolean2String(ByVal pBool As Boolean) As String
        If pBool = True Then
            Return "X" 'ABAP boolean variables are "X" for true
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Only the empty string and "0" read as false; any other content reads as true, for example
    ''' "X" or even a single space. VB compares a Nothing string as equal to String.Empty, so an
    ''' unset field also reads as false.
    ''' </summary>
    Private Function String2Boolean(ByVal pFlag As String) As Boolean
        If pFlag = String.Empty = True Or pFlag = "0" = True Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Converts a server node into OSNodeData. With pCheck True, the node is first validated
    ''' against the metadata of pObjType through CheckNodeDataFromServer, and a rejected node yields
    ''' Nothing, which callers skip. With pCheck False (the default), a Nothing node yields Nothing
    ''' and any other node is converted without validation.
    ''' </summary>
    Private Function Structure2NodeData(ByVal psNode As RSOBJS_S_NODES_RFC, Optional ByVal pCheck As Boolean = False, Optional ByVal pObjType As BExObjectType = 0) As OSNodeData
        Dim siNode As New OSNodeData, errors As Int32

        With siNode
            If pCheck AndAlso Not CheckNodeDataFromServer(psNode, pObjType) _
            Then errors = 1
            If psNode Is Nothing OrElse errors <> 0 Then
                Return Nothing
            End If

            .NodeID = psNode.NODE_ID
            .ParentID = psNode.PARENT_ID
            ' The type is read from SUBOBJECT_TYPE rather than OBJ_TYPE, so a listed node carries
            ' the type of the object it refers to.
            .ObjType = String2ObjectType(psNode.SUBOBJECT_TYPE)
            .ObjKeyInt = psNode.OBJ_KEY
            .TechName = psNode.OBJ_TECHNAME
            .Text = psNode.OBJ_TEXT
            If .Text = String.Empty Then .Text = psNode.OBJ_TECHNAME 'OBJ_TEXT might not be supplied
            .AttributeKey = psNode.ATTRIB_KEY
            .AttributeText = psNode.ATTRIB_TEXT
            If .AttributeText = String.Empty Then .AttributeText = psNode.ATTRIB_KEY 'ATTRIB_TEXT might not be supplied
            'Date conversions:
            If psNode.LAST_CHANGED = "00000000000000" Then
                .LastChangedIsInitial = True
            Else
                .LastChangedIsInitial = Not ABAPTimestamp2Date(psNode.LAST_CHANGED, .LastChanged)
            End If
            ' Uses the same blank-or-"0" rule as CheckNodeDataFromServer's folder test, so the two
            ' agree on what counts as a folder.
            .IsFolder = String2Boolean(psNode.ISFOLDER)
            .RoleKey = psNode.ROLE_KEY
        End With

        Return siNode
    End Function

    ''' <summary>
    ''' Builds OSCheckResult from the check structure and the where-used table. OSCheckResult is
    ''' filled without New, so it is a value type, and each call returns an independent copy.
    ''' </summary>
    Private Function Structure2CheckResult(ByVal piStructure As RSOBJS_S_CHECK_RESULT_RFC, _
                                           ByVal piWhereUsedList As RSOBJS_T_WHERE_USED_LIST) As OSCheckResult
        Dim suCheck As OSCheckResult

        With suCheck
            .OverallOK = String2Boolean(piStructure.OVERALL_OK)
            .TechNameOK = String2Boolean(piStructure.TECHNAME_OK)
            .ObjExists = String2Boolean(piStructure.OBJ_EXISTS)
            .Authorized = String2Boolean(piStructure.AUTHORIZED)
            .ObjLockedByUser = String2Boolean(piStructure.LOCKED)
            .LockUser = piStructure.LOCKUSER
            .WhereUsedList = CreateWhereUsedListFromServerTable(piWhereUsedList)

            ' Narrows the server verdict: a server "overall OK" never survives a bad tech name or
            ' a missing authorization. For example, OVERALL_OK "X", TECHNAME_OK "X" and AUTHORIZED
            ' "" give OverallOK False.
            If .OverallOK Then If Not .TechNameOK OrElse Not .Authorized Then .OverallOK = False
        End With
        Return suCheck
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Converts the timestamp which is a string of yyyyMMddHHmmss format to Date
    ''' </summary>
    ''' <param name="piTimestamp">Input string</param>
    ''' <param name="peLastChanged">Resulting Date</param>
    ''' <returns>True if OK, otherwise false</returns>
    Private Function ABAPTimestamp2Date(ByVal piTimestamp As String, _
                                        ByRef peLastChanged As DateTime) As Boolean
        Dim dtCurrent As Date

        Try
            ' ParseExact with the invariant culture yields a DateTime of unspecified kind, and
            ' ToLocalTime treats such a value as UTC. The server stamp is therefore read as UTC
            ' and shifted to the machine's zone. Any parse error (wrong length, non-digits,
            ' Nothing) is swallowed and reported as False, and peLastChanged is then left
            ' unchanged.
            dtCurrent = Date.ParseExact(piTimestamp, gcDateAttrFormat, _
                                        CultureInfo.InvariantCulture.DateTimeFormat())
            peLastChanged = dtCurrent.ToLocalTime()
        Catch e As Exception
            Return False
        End Try
        Return True
    End Function
#End Region 'conversions

#Region "rfc call wrappers"

    ''' <summary>
    ''' Reverse mapping of Structure2NodeData for the fields sent to the server; a Nothing input
    ''' gives an empty structure. The type is written to OBJ_TYPE while reading uses SUBOBJECT_TYPE,
    ''' and attribute and change-time fields are not carried back.
    ''' </summary>
    Private Function NodeData2Structure(ByVal pNodeData As OSNodeData) As RSOBJS_S_NODES_RFC
        Dim siNode As New RSOBJS_S_NODES_RFC

        If pNodeData Is Nothing Then Return siNode
        With siNode
            .NODE_ID = pNodeData.NodeID
            .PARENT_ID = pNodeData.ParentID
            .ROLE_KEY = pNodeData.RoleKey
            .OBJ_TYPE = ObjectType2String(pNodeData.ObjType)
            .OBJ_KEY = pNodeData.ObjKeyInt
            .OBJ_TECHNAME = pNodeData.TechName
            .OBJ_TEXT = pNodeData.Text
            .ISFOLDER = Boolean2String(pNodeData.IsFolder)
        End With
        Return siNode
    End Function

    ''' <summary>
    ''' Runs after every call. Optional messages are always dropped; on success, warnings and errors
    ''' are dropped as well, so a successful call passes only the remaining message types to the
    ''' caller.
    ''' </summary>
    Private Sub PostProcessMessages(ByVal piMessages As BExMessages, ByVal piResultOK As Boolean)
        If piMessages Is Nothing Then Exit Sub
        piMessages.DeleteOptionalMessages()
        If piResultOK Then 'delete warning+error messages from DSO layer
            piMessages.DeleteMessagesOfType(BExMessageType.Warning)
            piMessages.DeleteMessagesOfType(BExMessageType.Error)
        End If
    End Sub

    ''' <summary>
    ''' Loads a type's metadata: the init values, the display-value table listing its views, and its
    ''' search attributes. As in every wrapper here, return code 0 means success. Any exception from
    ''' the connector call is traced as fatal and rethrown wrapped in OSServerErrorException, and
    ''' peMsgList is always replaced with a new list, even on failure.
    ''' </summary>
    Private Function RFCInit(ByRef isParams As RSOBJS_S_INIT_PARAMS_RFC, ByRef esInitParams As RSOBJS_S_INIT_VALUES_RFC, _
                             ByRef etInitParamsTable As RSOBJS_T_DISP_VALUES_RFC, ByRef etSearchAttributes As RSOBJS_T_SEARCH_ATTR, _
                             ByRef peMsgList As BExMessages) As Boolean
        Dim siMsgList As New BICS_PROV_T_MESSAGE
        Dim iReturnCode As Integer
        Dim iResultOK As Boolean

        Try
            CommunicationFactory.RSOBJS_RFC_INTERFACE.RSOBJS_INIT(isParams, esInitParams, etInitParamsTable, _
                                                                  etSearchAttributes, siMsgList, iReturnCode)
        Catch ex As Global.SAP.Connector.RfcAbapException
            BExTrace.WriteExceptionFATAL("Init: RFC Exception", ex)
            Throw New OSServerErrorException("Init: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcCommunicationException
            BExTrace.WriteExceptionFATAL("Init: RFC Exception", ex)
            Throw New OSServerErrorException("Init: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcException
            BExTrace.WriteExceptionFATAL("Init: RFC Exception", ex)
            Throw New OSServerErrorException("Init: RFC Exception", ex)
        Catch ex As Exception
            BExTrace.WriteExceptionFATAL("Init: RFC Exception", ex)
            Throw New OSServerErrorException("Init: RFC Exception", ex)
        End Try

        ' Parsed as iResultOK = (iReturnCode = 0): only a zero return code counts as success.
        iResultOK = iReturnCode = 0

        peMsgList = New BExMessages(siMsgList, iResultOK)
        PostProcessMessages(peMsgList, iResultOK)
        Return iResultOK
    End Function

    ''' <summary>
    ''' Reads a node listing for a view, a search or a property request. It returns True only when
    ''' the return code is 0 and the node table is not Nothing, so callers may iterate etNodes after
    ''' True without a check; etNodeProperties gets no such guarantee.
    ''' </summary>
    Private Function RFCGetNodes(ByRef isParams As RSOBJS_S_INPUT_PARAMS, ByRef isSearchParams As RSOBJS_S_SEARCH_PARAMS, _
                                 ByRef itSearchParamsTable As RSOBJS_T_SEARCH_ATTR, ByRef etNodes As RSOBJS_T_NODES_RFC, _
                                 ByRef etNodeProperties As RSOBJS_T_NODE_PROPERTIES, ByRef peMsgList As BExMessages) As Boolean
        Dim siMsgList As New BICS_PROV_T_MESSAGE
        Dim iReturnCode As Integer
        Dim iResultOK As Boolean

        Try
            CommunicationFactory.RSOBJS_RFC_INTERFACE.RSOBJS_GET_NODES(isParams, isSearchParams, itSearchParamsTable, _
                                                                       etNodes, etNodeProperties, siMsgList, iReturnCode)
        Catch ex As Global.SAP.Connector.RfcAbapException
            BExTrace.WriteExceptionFATAL("GetNodes: RFC Exception", ex)
            Throw New OSServerErrorException("GetNodes: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcCommunicationException
            BExTrace.WriteExceptionFATAL("GetNodes: RFC Exception", ex)
            Throw New OSServerErrorException("GetNodes: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcException
            BExTrace.WriteExceptionFATAL("GetNodes: RFC Exception", ex)
            Throw New OSServerErrorException("GetNodes: RFC Exception", ex)
        Catch ex As Exception
            BExTrace.WriteExceptionFATAL("GetNodes: RFC Exception", ex)
            Throw New OSServerErrorException("GetNodes: RFC Exception", ex)
        End Try

        iResultOK = iReturnCode = 0

        peMsgList = New BExMessages(siMsgList, iResultOK)
        PostProcessMessages(peMsgList, iResultOK)

        If Not iResultOK OrElse etNodes Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Single entry point for creating, renaming and deleting folders and entries in favorites,
    ''' roles and history; ACTION and IS_FOLDER in isParams select the operation. Success depends on
    ''' the return code only. esCheckResult, esNewNode and etWhereUsedList are passed through
    ''' unchanged for the caller to read.
    ''' </summary>
    Private Function RFCAlterNodeRefs(ByRef isParams As RSOBJS_S_ALTER_NODE_REFS_RFC, _
                                      ByRef isDeleteOptions As RSOBJS_S_DELETE_OPTIONS, _
                                      ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, _
                                      ByRef esNewNode As RSOBJS_S_NODES_RFC, ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, _
                                      ByRef peMsgList As BExMessages) As Boolean
        Dim siMsgList As New BICS_PROV_T_MESSAGE
        Dim iReturnCode As Integer
        Dim iResultOK As Boolean

        Try
            CommunicationFactory.RSOBJS_RFC_INTERFACE.RSOBJS_ALTER_NODE_REFS(isParams, isDeleteOptions, _
                                                       esCheckResult, esNewNode, etWhereUsedList, siMsgList, iReturnCode)
        Catch ex As Global.SAP.Connector.RfcAbapException
            BExTrace.WriteExceptionFATAL("AlterNodeRefs: RFC Exception", ex)
            Throw New OSServerErrorException("AlterNodeRefs: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcCommunicationException
            BExTrace.WriteExceptionFATAL("AlterNodeRefs: RFC Exception", ex)
            Throw New OSServerErrorException("AlterNodeRefs: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcException
            BExTrace.WriteExceptionFATAL("AlterNodeRefs: RFC Exception", ex)
            Throw New OSServerErrorException("AlterNodeRefs: RFC Exception", ex)
        Catch ex As Exception
            BExTrace.WriteExceptionFATAL("AlterNodeRefs: RFC Exception", ex)
            Throw New OSServerErrorException("AlterNodeRefs: RFC Exception", ex)
        End Try

        iResultOK = iReturnCode = 0

        peMsgList = New BExMessages(siMsgList, iResultOK)
        PostProcessMessages(peMsgList, iResultOK)

        Return iResultOK
    End Function

    ''' <summary>
    ''' Deletes an object, or only checks whether it could be deleted when CHECK_ONLY is set. Unlike
    ''' the other wrappers, success here also requires the rules evaluated locally after the call.
    ''' </summary>
    Private Function RFCDelete(ByRef isParams As RSOBJS_S_DELETE_RFC, _
                               ByRef isDeleteOptions As RSOBJS_S_DELETE_OPTIONS, _
                               ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, _
                               ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, _
                               ByRef peMsgList As BExMessages) As Boolean
        Dim siMsgList As New BICS_PROV_T_MESSAGE
        Dim iReturnCode As Integer
        Dim iOverallOK As Boolean
        Dim iResultOK As Boolean

        Try
            CommunicationFactory.RSOBJS_RFC_INTERFACE.RSOBJS_DELETE(isParams, isDeleteOptions, _
                                       esCheckResult, etWhereUsedList, siMsgList, iReturnCode)
        Catch ex As Global.SAP.Connector.RfcAbapException
            BExTrace.WriteExceptionFATAL("Delete: RFC Exception", ex)
            Throw New OSServerErrorException("Delete: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcCommunicationException
            BExTrace.WriteExceptionFATAL("Delete: RFC Exception", ex)
            Throw New OSServerErrorException("Delete: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcException
            BExTrace.WriteExceptionFATAL("Delete: RFC Exception", ex)
            Throw New OSServerErrorException("Delete: RFC Exception", ex)
        Catch ex As Exception
            BExTrace.WriteExceptionFATAL("Delete: RFC Exception", ex)
            Throw New OSServerErrorException("Delete: RFC Exception", ex)
        End Try

        ' The rules are checked in order and the first failure wins. The object must exist and the
        ' user must be authorized. A lock blocks unless DELETE_IF_LOCKED is set, and any
        ' where-used entry blocks unless DELETE_IF_USED is set. For example, LOCKED "X" with
        ' DELETE_IF_LOCKED "" fails even when the return code is 0.
        With esCheckResult
            If Not String2Boolean(.OBJ_EXISTS) Then
                iOverallOK = False
            ElseIf Not String2Boolean(.AUTHORIZED) Then
                iOverallOK = False
            ElseIf String2Boolean(.LOCKED) AndAlso Not String2Boolean(isDeleteOptions.DELETE_IF_LOCKED) Then
                iOverallOK = False
            ElseIf etWhereUsedList.Count <> 0 AndAlso Not String2Boolean(isDeleteOptions.DELETE_IF_USED) Then
                iOverallOK = False
            Else
                iOverallOK = True
            End If
        End With

        iResultOK = (iReturnCode = 0) AndAlso iOverallOK

        peMsgList = New BExMessages(siMsgList, iResultOK)
        PostProcessMessages(peMsgList, iResultOK)

        ' Replaces the server's own OVERALL_OK with the combined verdict, "X" or blank. Callers
        ' reading the structure then see the return code and the local rules together.
        esCheckResult.OVERALL_OK = Boolean2String(iResultOK) '<---sets overall check result

        Return iResultOK
    End Function

    ''' <summary>
    ''' Runs a save check. OVERALL_OK ends up reflecting only whether the call succeeded, and
    ''' Structure2CheckResult later narrows it with the tech-name and authorization flags.
    ''' </summary>
    Private Function RFCCheck(ByRef isParams As RSOBJS_S_CHECK_RFC, ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, _
                              ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, ByRef peMsgList As BExMessages) As Boolean
        Dim siMsgList As New BICS_PROV_T_MESSAGE
        Dim iReturnCode As Integer
        Dim iResultOK As Boolean

        Try
            CommunicationFactory.RSOBJS_RFC_INTERFACE.RSOBJS_CHECK(isParams, esCheckResult, etWhereUsedList, _
                                                                   siMsgList, iReturnCode)
        Catch ex As Global.SAP.Connector.RfcAbapException
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcCommunicationException
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcException
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        Catch ex As Exception
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        End Try

        iResultOK = iReturnCode = 0

        peMsgList = New BExMessages(siMsgList, iResultOK)
        PostProcessMessages(peMsgList, iResultOK)

        esCheckResult.OVERALL_OK = Boolean2String(iResultOK) '<---sets overall check result

        Return iResultOK
    End Function

    ''' <summary>
    ''' Fetches messages through the RZX0 interface instead of the object-services interface. Its
    ''' message table type differs from the other wrappers, but it is wrapped into BExMessages and
    ''' post-processed the same way.
    ''' </summary>
    Private Function RFCGetMessages(ByRef piLastNCalls As String, ByRef peMsgList As BExMessages) As Boolean
        Dim siMsgList As New RZX0.RRX_MESGTable
        Dim iReturnCode As Integer
        Dim iResultOK As Boolean

        Try
            CommunicationFactory.RZX0.rszxMessagesGet(piLastNCalls, siMsgList, iReturnCode)
        Catch ex As Global.SAP.Connector.RfcAbapException
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcCommunicationException
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        Catch ex As Global.SAP.Connector.RfcException
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        Catch ex As Exception
            BExTrace.WriteExceptionFATAL("Check: RFC Exception", ex)
            Throw New OSServerErrorException("Check: RFC Exception", ex)
        End Try

        iResultOK = iReturnCode = 0

        peMsgList = New BExMessages(siMsgList, iResultOK)
        PostProcessMessages(peMsgList, iResultOK)

        Return iResultOK
    End Function

#End Region 'rfc call wrappers

#Region "getnodes"

    ''' <summary>
    ''' Dispatches by view. The history view with at least one selectable type is answered by a
    ''' union of per-type calls. Every other request, including history with no selectable types,
    ''' goes through a single call in GetNodesInt.
    ''' </summary>
    Public Function GetNodes(ByVal pIParams As OSGetNodesIParams, ByRef pEParams As OSGetNodesEParams, _
                             ByRef pViewNodeData As OSNodeData, ByRef peMsgList As BExMessages) As Boolean Implements IOSDataProvider.GetNodes
        If pIParams.ViewID = "HI" AndAlso Not pIParams.SelectableSubObjectTypes Is Nothing _
           AndAlso pIParams.SelectableSubObjectTypes.Length > 0 Then
            Return GetHistoryUnionInt(pIParams.SelectableSubObjectTypes, pIParams.Mode, pEParams, pViewNodeData, peMsgList)
        End If
        Return GetNodesInt(pIParams, pEParams, pViewNodeData, peMsgList)
    End Function

    ''' <summary>
    ''' Builds the history list as the union of one listing per type in piSubObjTypes, reusing the
    ''' same input structure and changing only OBJ_TYPE each round. A failed round contributes
    ''' nothing, and the method returns True regardless. Each RFCGetNodes call replaces peMsgList,
    ''' so the caller sees only the last round's messages, and pViewNodeData is left untouched.
    ''' </summary>
    Private Function GetHistoryUnionInt(ByVal piSubObjTypes() As BExObjectType, ByVal piMode As OSMode, _
                                        ByRef pEParams As OSGetNodesEParams, ByRef pViewNodeData As OSNodeData, _
                                        ByRef peMsgList As BExMessages) As Boolean
        Dim siIParams As New RSOBJS_S_INPUT_PARAMS
        Dim isSearchParams As RSOBJS_S_SEARCH_PARAMS
        Dim itSearchParamsTable As RSOBJS_T_SEARCH_ATTR
        Dim eNodesTable As OSNodesTable
        Dim suNodeData As OSNodeData
        Dim iObjType As BExObjectType
        Dim etNodes As RSOBJS_T_NODES_RFC
        Dim etNodeProperties As RSOBJS_T_NODE_PROPERTIES
        Dim suNode As RSOBJS_S_NODES_RFC

        With siIParams
            .DISP_MODE = Mode2String(piMode)
            .OBJ_VIEW = "HI"
            .EXPAND_NODE_ID = ""
        End With
        'History has to search for each objtype in each call, even on client mode
        isSearchParams = New RSOBJS_S_SEARCH_PARAMS
        itSearchParamsTable = New RSOBJS_T_SEARCH_ATTR

        eNodesTable = New OSNodesTable

        For Each iObjType In piSubObjTypes
            siIParams.OBJ_TYPE = ObjectType2String(iObjType)

            ' The output tables are reset before each round, so a round never works on the
            ' previous round's rows.
            etNodes = Nothing : etNodeProperties = Nothing
            If RFCGetNodes(siIParams, isSearchParams, itSearchParamsTable, _
                           etNodes, etNodeProperties, peMsgList) Then
                For Each suNode In etNodes
                    ' Each node is validated against its own round's type, so a node missing a
                    ' field that this type's metadata requires is dropped.
                    suNodeData = Structure2NodeData(suNode, True, iObjType)
                    If Not suNodeData Is Nothing Then
                        eNodesTable.Add(suNodeData)
                    End If
                Next
            End If
        Next

        ' pEParams is assigned only after all rounds. If a wrapper throws, the caller's pEParams
        ' keeps whatever it held before.
        pEParams = New OSGetNodesEParams
        pEParams.NodesTable = eNodesTable

        Return True
    End Function

    ''' <summary>
    ''' Reads one level of a view and returns the wrapper's result.
    ''' </summary>
    Private Function GetNodesInt(ByVal pIParams As OSGetNodesIParams, ByRef pEParams As OSGetNodesEParams, _
                                 ByRef pViewNodeData As OSNodeData, ByRef peMsgList As BExMessages) As Boolean
        Dim siIParams As New RSOBJS_S_INPUT_PARAMS
        Dim isSearchParams As RSOBJS_S_SEARCH_PARAMS
        Dim itSearchParamsTable As RSOBJS_T_SEARCH_ATTR
        Dim eNodesTable As OSNodesTable
        Dim suNodeData As OSNodeData
        Dim iResultOK As Boolean
        Dim etNodes As RSOBJS_T_NODES_RFC
        Dim etNodeProperties As RSOBJS_T_NODE_PROPERTIES
        Dim suNode As RSOBJS_S_NODES_RFC
        Dim suViewNode As RSOBJS_S_NODES_RFC

        With siIParams
            .DISP_MODE = Mode2String(pIParams.Mode)
            .OBJ_TYPE = ObjectType2String(pIParams.ObjectType)
            .OBJ_VIEW = pIParams.ViewID
            .EXPAND_NODE_ID = pIParams.NodeID
        End With

        isSearchParams = New RSOBJS_S_SEARCH_PARAMS
        itSearchParamsTable = New RSOBJS_T_SEARCH_ATTR

        ' pEParams and its table are set before the call, so the caller gets an empty table
        ' whenever the call returns False.
        pEParams = New OSGetNodesEParams
        eNodesTable = New OSNodesTable
        pEParams.NodesTable = eNodesTable

        etNodes = Nothing : etNodeProperties = Nothing
        iResultOK = RFCGetNodes(siIParams, isSearchParams, itSearchParamsTable, _
                                etNodes, etNodeProperties, peMsgList)
        If iResultOK Then
            ' When a favorites or roles view is opened at its root (empty NodeID), the server
            ' lists the view's own node first. Its direct children are re-parented to empty so
            ' they show as top-level nodes. The view node is returned separately through
            ' pViewNodeData with an emptied NodeID and then removed from the list. The PARENT_ID
            ' edits stick because the node type is a reference type, as its Is Nothing test in
            ' Structure2NodeData shows.
            If (pIParams.ViewID = "FA" Or pIParams.ViewID = "RO") And pIParams.NodeID = String.Empty AndAlso etNodes.Count > 0 Then
                'ViewNode gets extracted for FA & RO views only at the First place
                suViewNode = etNodes(0)
                'The Client Nodes Parent ID has to be modified accordingly:
                For Each suNode In etNodes
                    If suNode.PARENT_ID = suViewNode.NODE_ID Then suNode.PARENT_ID = String.Empty
                Next
                pViewNodeData = Structure2NodeData(etNodes(0))
                pViewNodeData.NodeID = String.Empty
                etNodes.RemoveAt(0) 'view node needs to be removed from etNodes
            End If

            'SearchView & HistoryView has no Duplicate Node
            If pIParams.ViewID <> "HI" And pIParams.ViewID <> "SE" Then
                ' In the other views, the server returns the expanded node itself as the first
                ' row, and it is dropped so a node never appears as its own child. For example,
                ' expanding "N1" returns N1, C1, C2, and only C1 and C2 are kept. History and
                ' search results have no such row.
                If etNodes.Count > 0 AndAlso etNodes(0).NODE_ID = siIParams.EXPAND_NODE_ID Then etNodes.RemoveAt(0)
            End If

            For Each suNode In etNodes
                ' Nodes are validated against the requested type, and rejected ones are skipped
                ' without a message.
                suNodeData = Structure2NodeData(suNode, True, pIParams.ObjectType)
                If Not suNodeData Is Nothing Then eNodesTable.Add(suNodeData)
            Next
        End If

        Return iResultOK
    End Function

#End Region 'getnodes

#Region "search"

    ''' <summary>
    ''' Never returns Nothing: SearchUnionInt assigns a new table first, so a search with no types
    ''' or no hits yields an empty table.
    ''' </summary>
    Public Function SearchNodes(ByVal piParams As OSSearchParams, ByRef peMsgList As BExMessages) As OSNodesTable Implements IOSDataProvider.SearchNodes
        Dim eResult As OSNodesTable = Nothing

        SearchUnionInt(piParams, eResult, peMsgList)
        Return eResult
    End Function

    ''' <summary>
    ''' Makes one search call per type in SearchObjTypes and concatenates the results in type order.
    ''' As in the history union, a failed call adds nothing, and peMsgList ends up holding the
    ''' messages of the last call.
    ''' </summary>
    Private Sub SearchUnionInt(ByVal pIParams As OSSearchParams, ByRef peResult As OSNodesTable, _
                               ByRef peMsgList As BExMessages)
        Dim isIParams As RSOBJS_S_INPUT_PARAMS
        Dim isSearchParams As RSOBJS_S_SEARCH_PARAMS
        Dim itSearchParamsTable As RSOBJS_T_SEARCH_ATTR
        Dim iObjType As BExObjectType
        Dim etNodes As RSOBJS_T_NODES_RFC
        Dim etNodeProperties As RSOBJS_T_NODE_PROPERTIES
        Dim suNode As RSOBJS_S_NODES_RFC
        Dim suNodeData As OSNodeData

        peResult = New OSNodesTable

        For Each iObjType In pIParams.SearchObjTypes 'call for each object type
            'peMsgList is updated in these functions directly
            isIParams = Nothing : isSearchParams = Nothing : itSearchParamsTable = Nothing
            etNodes = Nothing : etNodeProperties = Nothing
            CreateRFCSearchParams(iObjType, pIParams, isIParams, isSearchParams, itSearchParamsTable)
            If RFCGetNodes(isIParams, isSearchParams, itSearchParamsTable, etNodes, _
                           etNodeProperties, peMsgList) Then
                For Each suNode In etNodes
                    suNodeData = Structure2NodeData(suNode, True, iObjType)
                    If Not suNodeData Is Nothing Then
                        peResult.Add(suNodeData)
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the three input structures of a search for one type. They hold the fixed "SE" view,
    ''' the free-text string with its key and text flags as "X" or blank, and one attribute row per
    ''' filled search option. Options whose value is initial add no row.
    ''' </summary>
    Private Sub CreateRFCSearchParams(ByVal piObjType As BExObjectType, ByVal piParams As OSSearchParams, _
                                      ByRef isParams As RSOBJS_S_INPUT_PARAMS, _
                                      ByRef isSearchParams As RSOBJS_S_SEARCH_PARAMS, _
                                      ByRef itSearchParamsTable As RSOBJS_T_SEARCH_ATTR)
        Dim iSearchAttributeNameValue As OSAttributeValue
        Dim siDateSearchAttr As RSOBJS_S_SEARCH_ATTR

        isParams = New RSOBJS_S_INPUT_PARAMS
        With isParams
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_VIEW = "SE"
        End With

        isSearchParams = New RSOBJS_S_SEARCH_PARAMS
        With isSearchParams
            .SEARCH_STRING = piParams.SearchString
            .SEARCH_IN_KEY = Boolean2String(piParams.SearchInKey)
            .SEARCH_IN_TEXT = Boolean2String(piParams.SearchInText)
        End With

        itSearchParamsTable = New RSOBJS_T_SEARCH_ATTR

        'All search options Attributes are added to itSearchParamsTable
        For Each iSearchAttributeNameValue In piParams.SearchOptions
            If iSearchAttributeNameValue.ValueIsInitial Then Continue For
            'DateRange:
            If iSearchAttributeNameValue.Attribute.Key = "DATECHANGED" Then
                siDateSearchAttr = Nothing
                itSearchParamsTable.Add(CreateDateSearchAttrStructures(iSearchAttributeNameValue, piObjType, siDateSearchAttr))

                If Not siDateSearchAttr Is Nothing Then
                    itSearchParamsTable.Add(siDateSearchAttr)
                End If
            Else 'all other attributes
                itSearchParamsTable.Add(CreateStringSearchAttrStructure(iSearchAttributeNameValue, piObjType))
            End If
        Next
    End Sub

#End Region 'search

#Region "objtypeinfo"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   The function checks whether the DSO result is valid or not
    '''   If valid
    '''       return true
    '''   else
    '''       return false
    '''   endif
    ''' </summary>
    ''' <param name="psNode">DSO structures</param>
    ''' <param name="pObjType">Object type</param>
    ''' <returns>true or false</returns>
    Private Function CheckNodeDataFromServer(ByVal psNode As RSOBJS_S_NODES_RFC, ByVal pObjType As BExObjectType) As Boolean
        ' Looking up the metadata may call the server the first time a type is seen; afterwards it
        ' is served from the cache.
        Dim uotObjTypeInfo As OSObjTypeInfo = GetObjTypeInfo(pObjType)

        ' if it is not folder or ISFOLDER flag is not set then lets check the DSO 
        If psNode.ISFOLDER = String.Empty Or psNode.ISFOLDER = "0" = True Then
            If psNode.SUBOBJECT_TYPE = String.Empty Then Return False
            If psNode.OBJ_KEY = String.Empty Then Return False
            If uotObjTypeInfo.HasTechName AndAlso psNode.OBJ_TECHNAME = String.Empty Then Return False
            If uotObjTypeInfo.HasAttribute AndAlso _
               psNode.ATTRIB_TEXT = String.Empty AndAlso _
               psNode.ATTRIB_KEY = String.Empty Then
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Adds the standard views in a fixed order: search and history always, then favorites, roles
    ''' and info areas as flagged. BuildViewInfoList follows the same order inline.
    ''' </summary>
    Private Sub AddStandardViews(ByVal piObjTypeInfo As OSObjTypeInfo, ByVal piHasFavos As Boolean, _
                                 ByVal piHasRoles As Boolean, ByVal piHasInfoAreas As Boolean)
        AddSearch(piObjTypeInfo.Views)
        AddHistory(piObjTypeInfo.Views)
        If piHasFavos Then AddFavorites(piObjTypeInfo.Views)
        If piHasRoles Then AddRoles(piObjTypeInfo.Views)
        If piHasInfoAreas Then AddInfoAreas(piObjTypeInfo.Views)
    End Sub

    ''' <summary>
    ''' History view: no subfolders, unsorted and not a save target; entries can be added to
    ''' favorites and can have links maintained.
    ''' </summary>
    Private Sub AddHistory(ByVal pViewTable As OSViewInfoList)
        Dim iView As New OSViewInfo
        With iView
            .ViewID = "HI"
            .Caption = OSGlobal.TextPool("043", "History")
            .AllowsSubFolders = False
            .AllowsAddToFavos = True
            .AllowsMaintainLinks = True
            .SortBy = OSNodeDataComponent.None
            .SortOrder = Windows.Forms.SortOrder.None
            .SupportsSave = False
        End With
        pViewTable.Add(iView)
    End Sub

    ''' <summary>
    ''' Search view: the same as history except that link maintenance is off.
    ''' </summary>
    Private Sub AddSearch(ByVal pViewTable As OSViewInfoList)
        Dim iView As New OSViewInfo
        With iView
            .ViewID = "SE"
            .Caption = OSGlobal.TextPool("044", "Search")
            .AllowsSubFolders = False
            .AllowsAddToFavos = True
            .AllowsMaintainLinks = False
            .SortBy = OSNodeDataComponent.None
            .SortOrder = Windows.Forms.SortOrder.None
            .SupportsSave = False
        End With
        pViewTable.Add(iView)
    End Sub

    ''' <summary>
    ''' Favorites view: allows subfolders, sorts ascending by the object itself and can be a save
    ''' target. Adding to favorites is off here.
    ''' </summary>
    Private Sub AddFavorites(ByVal pViewTable As OSViewInfoList)
        Dim iView As New OSViewInfo
        With iView
            .ViewID = "FA"
            .Caption = OSGlobal.TextPool("045", "Favorites")
            .AllowsSubFolders = True
            .AllowsAddToFavos = False
            .AllowsMaintainLinks = True
            .SortBy = OSNodeDataComponent.ObjectSelf
            .SortOrder = Windows.Forms.SortOrder.Ascending
            .SupportsSave = True
        End With
        pViewTable.Add(iView)
    End Sub

    ''' <summary>
    ''' Roles view: subfolders, ascending sort and save target like favorites, but its entries can
    ''' also be added to favorites.
    ''' </summary>
    Private Sub AddRoles(ByVal pViewTable As OSViewInfoList)
        Dim iView As New OSViewInfo
        With iView
            .ViewID = "RO"
            .Caption = OSGlobal.TextPool("046", "Roles")
            .AllowsSubFolders = True
            .AllowsAddToFavos = True
            .AllowsMaintainLinks = True
            .SortBy = OSNodeDataComponent.ObjectSelf
            .SortOrder = Windows.Forms.SortOrder.Ascending
            .SupportsSave = True
        End With
        pViewTable.Add(iView)
    End Sub

    ''' <summary>
    ''' Info area view: sorted ascending, but no subfolders, no link maintenance and not a save
    ''' target.
    ''' </summary>
    Private Sub AddInfoAreas(ByVal pViewTable As OSViewInfoList)
        Dim iView As New OSViewInfo
        With iView
            .ViewID = "FO"
            .Caption = OSGlobal.TextPool("047", "InfoAreas")
            .AllowsSubFolders = False
            .AllowsAddToFavos = True
            .AllowsMaintainLinks = False
            .SortBy = OSNodeDataComponent.ObjectSelf
            .SortOrder = Windows.Forms.SortOrder.Ascending
            .SupportsSave = False
        End With
        pViewTable.Add(iView)
    End Sub

#End Region 'objtypeinfo

#Region "createstructures"

    ''' <summary>
    ''' Converts where-used rows into an OSWhereUsedList. A type string that String2ObjectType
    ''' cannot convert is stored as type 0 instead of aborting. The raw string is stored alongside,
    ''' so the entry still carries its server type.
    ''' </summary>
    Private Function CreateWhereUsedListFromServerTable(ByVal pWhereUsedTable As RSOBJS_T_WHERE_USED_LIST) As OSWhereUsedList
        Dim iList As New OSWhereUsedList
        Dim iObjType As BExObjectType, iKey As String, iText As String, iStructure As RSOBJS_S_WHERE_USED_LIST
        Dim iObjTypeString As String
        For Each iStructure In pWhereUsedTable
            iObjTypeString = iStructure.OBJ_TYPE
            Try
                iObjType = String2ObjectType(iObjTypeString)
            Catch ex As Exception
                iObjType = 0
            End Try
            iKey = iStructure.OBJ_KEY
            iText = iStructure.OBJ_TEXT
            iList.Add(iObjTypeString, iObjType, iKey, iText)
        Next
        Return iList
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Fills the RFC search centric structures RSOBJS_S_SEARCH_ATTR for any search
    '''   attributes with ValueType string
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function CreateStringSearchAttrStructure(ByVal pSearchAttrValue As OSAttributeValue, ByVal pObjType As BExObjectType) As RSOBJS_S_SEARCH_ATTR
        Dim siSearchAttr As New RSOBJS_S_SEARCH_ATTR 'Structure RSOBJS_SEARCH_ATTR 

        With siSearchAttr
            .OBJ_TYPE = ObjectType2String(pObjType)
            .ATR_TYPE = AttrType2String(pSearchAttrValue.Attribute.ValueType)
            .SEARCH_ATR = pSearchAttrValue.Attribute.Key
            .NAME = pSearchAttrValue.Attribute.Text
            ' The option value is converted to String with CType. The DATECHANGED option is routed
            ' to CreateDateSearchAttrStructures by the caller and never reaches this line.
            .VALUE = CType(pSearchAttrValue.Value, String)
        End With

        Return siSearchAttr
    End Function

    ''' <summary>
    ''' Turns a date-range option into search rows. Each bound is converted to UTC and formatted as
    ''' a fourteen-digit stamp, mirroring how LAST_CHANGED is read as UTC. With a from-date, the
    ''' returned row is DATEFROM, and a DATETO row comes back through poDateToStructure if a to-date
    ''' also exists. With no from-date, the returned row is DATETO and poDateToStructure stays as
    ''' passed in.
    ''' </summary>
    Private Function CreateDateSearchAttrStructures(ByVal pSearchAttrValue As OSAttributeValue, _
                                                    ByVal pObjType As BExObjectType, _
                                                    ByRef poDateToStructure As RSOBJS_S_SEARCH_ATTR) As RSOBJS_S_SEARCH_ATTR
        Dim siDateFromStructure As New RSOBJS_S_SEARCH_ATTR, siDateAttrValue As OSDateSelection

        siDateAttrValue = CType(pSearchAttrValue.Value, OSDateSelection)

        With siDateFromStructure
            .OBJ_TYPE = ObjectType2String(pObjType)
            .ATR_TYPE = AttrType2String(pSearchAttrValue.Attribute.ValueType)
            If Not siDateAttrValue.DateFrom.IsInitial Then
                .SEARCH_ATR = "DATEFROM"
                .NAME = ""
                .VALUE = siDateAttrValue.DateFrom.Value.ToUniversalTime.ToString(gcDateAttrFormat)
                If Not siDateAttrValue.DateTo.IsInitial Then '.DateFrom selected and dateTo is typed by user
                    poDateToStructure = New RSOBJS_S_SEARCH_ATTR
                    With poDateToStructure
                        .OBJ_TYPE = ObjectType2String(pObjType)
                        .ATR_TYPE = AttrType2String(pSearchAttrValue.Attribute.ValueType)
                        .SEARCH_ATR = "DATETO"
                        .NAME = ""
                        .VALUE = siDateAttrValue.DateTo.Value.ToUniversalTime.ToString(gcDateAttrFormat)
                    End With
                End If
            Else ' only dateTo is available from frontend
                .SEARCH_ATR = "DATETO"
                .NAME = ""
                .VALUE = siDateAttrValue.DateTo.Value.ToUniversalTime.ToString(gcDateAttrFormat)
            End If

        End With
        Return siDateFromStructure
    End Function

#End Region 'createstructures

    ''' <summary>
    ''' Always asks the server; caching happens one level up, in GetObjTypeInfo.
    ''' </summary>
    Private Function CreateObjTypeInfo(ByVal pObjType As BExObjectType, ByRef peMsgList As BExMessages) As OSObjTypeInfo

        ' changes for bug #9017
        ' we always get the objTypeInfo from the server.
        Return CreateObjTypeInfoFromServer(pObjType, peMsgList)
    End Function

    ''' <summary>
    ''' Builds a type's metadata from the init call. It returns Nothing when the call fails, and
    ''' GetObjTypeInfo turns that into an exception.
    ''' </summary>
    Private Function CreateObjTypeInfoFromServer(ByVal pObjType As BExObjectType, ByRef peMsgList As BExMessages) As OSObjTypeInfo
        Dim siInitParams As New RSOBJS_S_INIT_PARAMS_RFC
        Dim esInitParams As RSOBJS_S_INIT_VALUES_RFC
        Dim etInitParamsTable As RSOBJS_T_DISP_VALUES_RFC
        Dim etSearchAttributes As RSOBJS_T_SEARCH_ATTR
        Dim iAllowDelete As Boolean, iAllowSave As Boolean
        Dim iAttrName As String, iAttrText As String, iAttrType As OSSearchAttrType
        Dim iHasAttr As Boolean, iShowProperties As Boolean
        Dim iObjTypeInfo As OSObjTypeInfo
        Dim iObjTypeText As String
        Dim iShowTechName As Boolean, iHasTechName As Boolean
        Dim etSearchAttributesStructure As RSOBJS_S_SEARCH_ATTR

        ' initialize parameters
        With siInitParams
            .OBJ_TYPE = ObjectType2String(pObjType)
        End With

        ' upload from server
        esInitParams = Nothing : etInitParamsTable = Nothing : etSearchAttributes = Nothing
        If Not RFCInit(siInitParams, esInitParams, etInitParamsTable, _
                       etSearchAttributes, peMsgList) Then
            Return Nothing
        End If

        'filling up prerequisites for CreateObjTypeInfo
        iObjTypeText = esInitParams.OBJ_TYPE_TEXT
        iShowTechName = String2Boolean(esInitParams.SHOW_TECHNAME)
        ' Inverted flag: a type has a tech name unless the server says its key is not the tech
        ' name, so a blank KEY_NOT_TECHNAME gives HasTechName True.
        iHasTechName = Not String2Boolean(esInitParams.KEY_NOT_TECHNAME)
        iHasAttr = String2Boolean(esInitParams.HAS_ATTRIB)
        iAttrText = esInitParams.ATTRIB_TEXT
        iShowProperties = String2Boolean(esInitParams.SHOW_PROPERTIES)
        iAllowDelete = String2Boolean(esInitParams.ALLOW_DELETE)
        ' Saving is allowed only when deleting is allowed and the type is one of the seven listed.
        ' For example, ALLOW_DELETE "X" for a PFCG role still gives AllowSave False.
        iAllowSave = iAllowDelete AndAlso (pObjType = BExObjectType.BExQueryView _
                                           OrElse pObjType = BExObjectType.BExWebtemplate _
                                           OrElse pObjType = BExObjectType.BExWorkbook _
                                           OrElse pObjType = BExObjectType.BExWebApplication _
                                           OrElse pObjType = BExObjectType.BExBroadcastSetting _
                                           OrElse pObjType = BExObjectType.BExBWProcessChain _
                                           OrElse pObjType = BExObjectType.BExReport)

        ' At this point iAttrText is still the type-level attribute text from the init values. The
        ' loop below reuses the variable for each search attribute only after the object has been
        ' built.
        iObjTypeInfo = New OSObjTypeInfo(pObjType, ObjectType2String(pObjType), iObjTypeText, _
                                         iShowTechName, iHasTechName, _
                                         iHasAttr, iAttrText, _
                                         iShowProperties, _
                                         iAllowDelete, iAllowSave)

        'filling up the allowed views and history object type: 
        BuildViewInfoList(pObjType, etInitParamsTable, iObjTypeInfo.Views)

        ' Attributes Information is filled from search ability
        For Each etSearchAttributesStructure In etSearchAttributes
            iAttrName = etSearchAttributesStructure.SEARCH_ATR
            iAttrText = etSearchAttributesStructure.NAME
            iAttrType = String2AttrType(etSearchAttributesStructure.ATR_TYPE)
            iObjTypeInfo.SearchAttributes.Add(New OSAttribute(iAttrName, iAttrText, iAttrType))
        Next

        Return iObjTypeInfo
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <param name="piInitParamsTable">All View Field are filled in here</param>
    ''' -----------------------------------------------------------------------------
    Private Sub BuildViewInfoList(ByVal piObjType As BExObjectType, ByVal piInitParamsTable As RSOBJS_T_DISP_VALUES_RFC, ByVal piViews As OSViewInfoList)
        Dim iDerivedView As OSViewInfo
        Dim iView As OSViewInfo
        Dim iViewID As String
        Dim iHasFavos As Boolean = False
        Dim iHasInfoAreas As Boolean = False
        Dim iHasRoles As Boolean = False
        Dim iUnknownViews As New Collection
        Dim etInitParamsStructure As RSOBJS_S_DISP_VALUES_RFC

        ' Only rows named "VIEW" for open mode count. SE and HI need no flag because search and
        ' history are always added, while FA, RO and FO switch on their standard views. Any other
        ' value becomes a derived view captioned with the server text: sorted ascending, not a
        ' save target, with subfolders, favorites and link maintenance all off.
        For Each etInitParamsStructure In piInitParamsTable
            If etInitParamsStructure.NAME = "VIEW" And etInitParamsStructure.DISP_MODE = Mode2String(OSMode.Open) Then
                iViewID = etInitParamsStructure.VALUE
                Select Case iViewID
                    Case "SE" 'standard view
                    Case "HI" 'standard view
                    Case "FA"
                        iHasFavos = True ' favorites view
                    Case "RO"
                        iHasRoles = True ' roles view
                    Case "FO"
                        iHasInfoAreas = True ' infoareas view
                    Case Else ' derived views
                        iDerivedView = New OSViewInfo
                        With iDerivedView
                            .ViewID = etInitParamsStructure.VALUE
                            .Caption = etInitParamsStructure.TEXT
                            .AllowsAddToFavos = False
                            .AllowsMaintainLinks = False
                            .AllowsSubFolders = False
                            .SortBy = OSNodeDataComponent.ObjectSelf
                            .SortOrder = Windows.Forms.SortOrder.Ascending
                            .SupportsSave = False
                        End With
                        iUnknownViews.Add(iDerivedView)
                End Select
            End If
        Next

        ' Final order: search, history, then favorites, roles and info areas when offered, then
        ' derived views in server order. For example, view rows FA, XY, RO give SE, HI, FA, RO,
        ' XY.
        AddSearch(piViews)
        AddHistory(piViews)
        If iHasFavos Then AddFavorites(piViews)
        If iHasRoles Then AddRoles(piViews)
        If iHasInfoAreas Then AddInfoAreas(piViews)

        For Each iView In iUnknownViews
            piViews.Add(iView)
        Next
    End Sub

#End Region 'private methods

#Region "hashtables"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' A lazily filled cache. The whole lookup-or-load runs under a lock on the instance, so
    ''' concurrent requests for a new type cause a single server call. Messages from the load go to
    ''' OSGlobal.HandleMessages before the result is checked. A failed load throws
    ''' OSInternalErrorException and caches nothing, so the next request tries again.
    ''' </summary>
    Public Function GetObjTypeInfo(ByVal piObjType As BExObjectType) As OSObjTypeInfo Implements IOSDataProvider.GetObjTypeInfo
        Dim iObjTypeInfo As OSObjTypeInfo
        Dim iMsgList As BExMessages = Nothing


        SyncLock Me
            'Retrieving information from cache:
            If mObjTypeInfoCatalog.ContainsKey(piObjType.ToString) Then
                Return CType(mObjTypeInfoCatalog.Item(piObjType.ToString), OSObjTypeInfo)
            End If

            'checking if objects type is supported at server
            iObjTypeInfo = CreateObjTypeInfo(piObjType, iMsgList)
            OSGlobal.HandleMessages(iMsgList, String.Empty, String.Empty, Nothing)

            If iObjTypeInfo Is Nothing Then Throw New OSInternalErrorException("ObjTypeInfo could not be created.")

            'add new object type info
            mObjTypeInfoCatalog.Add(piObjType.ToString, iObjTypeInfo)

            'returns OSObjTypeInfo
            Return iObjTypeInfo
        End SyncLock
    End Function
#End Region 'hashtables

#Region "server calls"

    ''' <summary>
    ''' Adds an object to history with the create action on the "HI" view. Messages go to peMsgList,
    ''' and the result is the wrapper's return-code verdict.
    ''' </summary>
    Function UpdateHistoryEntry(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByRef peMsgList As BExMessages) As Boolean Implements IOSDataProvider.UpdateHistoryEntry
        Dim siInputParams As New RSOBJS_S_ALTER_NODE_REFS_RFC
        Dim iDeleteOptions As New RSOBJS_S_DELETE_OPTIONS
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim siNewNode As RSOBJS_S_NODES_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST
        Dim iMsgList As BExMessages

        With siInputParams
            .ACTION = Action2String(OSAlterAction.Create)
            .IS_FOLDER = Boolean2String(False)
            .OBJ_VIEW = "HI"
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_KEY = piObjKey
            .OBJ_TEXT = ""
            .ROLE_KEY = ""
        End With

        siCheckResults = Nothing : siNewNode = Nothing : etWhereUsedList = Nothing : iMsgList = Nothing
        Return RFCAlterNodeRefs(siInputParams, iDeleteOptions, siCheckResults, _
                                           siNewNode, etWhereUsedList, peMsgList)
    End Function

    ''' <summary>
    ''' Removes an object from history; it builds the same structure as UpdateHistoryEntry but with
    ''' the delete action.
    ''' </summary>
    Function DeleteHistoryEntry(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByRef peMsgList As BExMessages) As Boolean Implements IOSDataProvider.DeleteHistoryEntry
        Dim siInputParams As New RSOBJS_S_ALTER_NODE_REFS_RFC
        Dim iDeleteOptions As New RSOBJS_S_DELETE_OPTIONS
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim siNewNode As RSOBJS_S_NODES_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST

        With siInputParams
            .ACTION = Action2String(OSAlterAction.Delete)
            .IS_FOLDER = Boolean2String(False)
            .OBJ_VIEW = "HI"
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_KEY = piObjKey
            .OBJ_TEXT = ""
            .ROLE_KEY = ""
        End With

        siCheckResults = Nothing : siNewNode = Nothing : etWhereUsedList = Nothing
        Return RFCAlterNodeRefs(siInputParams, iDeleteOptions, siCheckResults, _
                                           siNewNode, etWhereUsedList, peMsgList)
    End Function

    ''' <summary>
    ''' Creates a folder, passing the parent folder's key in ROLE_KEY; type and key stay blank for a
    ''' folder. It returns the server's new node converted without validation, or Nothing on
    ''' failure.
    ''' </summary>
    Function CreateFolder(ByVal piViewID As String, ByVal piParentFolderKey As String, ByVal piText As String, ByRef peMsgList As BExMessages) As OSNodeData Implements IOSDataProvider.CreateFolder
        Dim siInputParams As New RSOBJS_S_ALTER_NODE_REFS_RFC
        Dim iDeleteOptions As New RSOBJS_S_DELETE_OPTIONS
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim siNewNode As RSOBJS_S_NODES_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST
        Dim iMsgList As BExMessages

        With siInputParams
            .ACTION = Action2String(OSAlterAction.Create)
            .IS_FOLDER = Boolean2String(True)
            .OBJ_VIEW = piViewID
            .OBJ_TYPE = ""
            .OBJ_KEY = ""
            .OBJ_TEXT = piText
            .ROLE_KEY = piParentFolderKey
        End With

        siCheckResults = Nothing : siNewNode = Nothing : etWhereUsedList = Nothing : iMsgList = Nothing
        If Not RFCAlterNodeRefs(siInputParams, iDeleteOptions, siCheckResults, _
                                           siNewNode, etWhereUsedList, peMsgList) Then
            Return Nothing
        End If

        Return Structure2NodeData(siNewNode)
    End Function

    ''' <summary>
    ''' Renames the folder whose key is passed in ROLE_KEY; only success or failure is returned.
    ''' </summary>
    Function RenameFolder(ByVal piViewID As String, ByVal piFolderKey As String, ByVal piText As String, ByRef peMsgList As BExMessages) As Boolean Implements IOSDataProvider.RenameFolder
        Dim siInputParams As New RSOBJS_S_ALTER_NODE_REFS_RFC
        Dim iDeleteOptions As New RSOBJS_S_DELETE_OPTIONS
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim siNewNode As RSOBJS_S_NODES_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST
        Dim iMsgList As BExMessages

        With siInputParams
            .ACTION = Action2String(OSAlterAction.Rename)
            .IS_FOLDER = Boolean2String(True)
            .OBJ_VIEW = piViewID
            .OBJ_TYPE = ""
            .OBJ_KEY = ""
            .OBJ_TEXT = piText
            .ROLE_KEY = piFolderKey
        End With

        siCheckResults = Nothing : siNewNode = Nothing : etWhereUsedList = Nothing : iMsgList = Nothing
        Return RFCAlterNodeRefs(siInputParams, iDeleteOptions, siCheckResults, _
                                           siNewNode, etWhereUsedList, peMsgList)
    End Function

    ''' <summary>
    ''' Deletes a folder. Deleted reflects the return code, while CheckResult is mapped from the
    ''' server's check structure, so callers can show why a deletion was refused.
    ''' </summary>
    Function DeleteFolder(ByVal piViewID As String, ByVal piFolderKey As String, ByRef peMsgList As BExMessages) As OSDeleteResult Implements IOSDataProvider.DeleteFolder
        Dim siInputParams As New RSOBJS_S_ALTER_NODE_REFS_RFC
        Dim iDeleteOptions As New RSOBJS_S_DELETE_OPTIONS
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim siNewNode As RSOBJS_S_NODES_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST
        Dim suDeleteResult As OSDeleteResult

        With siInputParams
            .ACTION = Action2String(OSAlterAction.Delete)
            .IS_FOLDER = Boolean2String(True)
            .OBJ_VIEW = piViewID
            .OBJ_TYPE = ""
            .OBJ_KEY = ""
            .OBJ_TEXT = ""
            .ROLE_KEY = piFolderKey
        End With

        siCheckResults = Nothing : siNewNode = Nothing : etWhereUsedList = Nothing
        suDeleteResult.Deleted = RFCAlterNodeRefs(siInputParams, iDeleteOptions, _
                                                  siCheckResults, siNewNode, _
                                                  etWhereUsedList, peMsgList)
        suDeleteResult.CheckResult = Structure2CheckResult(siCheckResults, etWhereUsedList) 'RFC sets check results
        Return suDeleteResult 'OSService uses suDeleteResult.checkresult for reusing warnings/error message handler
    End Function

    ''' <summary>
    ''' Adds an object reference to a folder of the given view, passing the folder key in ROLE_KEY.
    ''' It follows the same return rules as CreateFolder.
    ''' </summary>
    Function CreateFolderEntry(ByVal piViewID As String, ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByVal piText As String, ByVal piParentFolderKey As String, ByRef peMsgList As BExMessages) As OSNodeData Implements IOSDataProvider.CreateFolderEntry
        Dim siInputParams As New RSOBJS_S_ALTER_NODE_REFS_RFC
        Dim iDeleteOptions As New RSOBJS_S_DELETE_OPTIONS
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim siNewNode As RSOBJS_S_NODES_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST

        With siInputParams
            .ACTION = Action2String(OSAlterAction.Create)
            .IS_FOLDER = Boolean2String(False)
            .OBJ_VIEW = piViewID
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_KEY = piObjKey
            .OBJ_TEXT = piText
            .ROLE_KEY = piParentFolderKey
        End With

        siCheckResults = Nothing : siNewNode = Nothing : etWhereUsedList = Nothing
        If Not RFCAlterNodeRefs(siInputParams, iDeleteOptions, siCheckResults, _
                                           siNewNode, etWhereUsedList, peMsgList) Then
            Return Nothing
        End If

        Return Structure2NodeData(siNewNode)
    End Function

    ''' <summary>
    ''' Removes an object reference from the folder passed in ROLE_KEY, with OBJ_TYPE left blank. It
    ''' returns the result in the same form as DeleteFolder.
    ''' </summary>
    Function DeleteFolderEntry(ByVal piViewID As String, ByVal piObjKey As String, ByVal piFolderObjKey As String, ByRef peMsgList As BExMessages) As OSDeleteResult Implements IOSDataProvider.DeleteFolderEntry
        Dim siInputParams As New RSOBJS_S_ALTER_NODE_REFS_RFC
        Dim iDeleteOptions As New RSOBJS_S_DELETE_OPTIONS
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim siNewNode As RSOBJS_S_NODES_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST
        Dim suDeleteResult As OSDeleteResult
        Dim iMsgList As BExMessages

        With siInputParams
            .ACTION = Action2String(OSAlterAction.Delete)
            .IS_FOLDER = Boolean2String(False)
            .OBJ_VIEW = piViewID
            .OBJ_TYPE = ""
            .OBJ_KEY = piObjKey
            .OBJ_TEXT = ""
            .ROLE_KEY = piFolderObjKey
        End With

        siCheckResults = Nothing : siNewNode = Nothing : etWhereUsedList = Nothing : iMsgList = Nothing
        suDeleteResult.Deleted = RFCAlterNodeRefs(siInputParams, iDeleteOptions, _
                                                  siCheckResults, siNewNode, _
                                                  etWhereUsedList, peMsgList)
        suDeleteResult.CheckResult = Structure2CheckResult(siCheckResults, etWhereUsedList) 'RFC sets check results
        Return suDeleteResult 'OSService uses suDeleteResult.checkresult for reusing warnings/error message handler
    End Function

    ''' <summary>
    ''' Reads properties through a node listing with the "PR" view and an empty display mode. The
    ''' node table is ignored, and each property row becomes a string-valued OSParameter. On failure
    ''' an empty list is returned, never Nothing.
    ''' </summary>
    Function GetProperties(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByRef peMsgList As BExMessages) As OSParameterList Implements IOSDataProvider.GetProperties
        Dim siIParams As New RSOBJS_S_INPUT_PARAMS
        Dim isSearchParams As RSOBJS_S_SEARCH_PARAMS
        Dim itSearchParamsTable As RSOBJS_T_SEARCH_ATTR
        Dim slResults As OSParameterList
        Dim suProperty As RSOBJS_S_NODE_PROPERTIES
        Dim etNodes As RSOBJS_T_NODES_RFC
        Dim etNodeProperties As RSOBJS_T_NODE_PROPERTIES

        With siIParams
            .DISP_MODE = ""
            .OBJ_VIEW = "PR"
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_KEY = piObjKey
        End With
        ' The search structures are sent empty, because this listing is not a search.
        isSearchParams = New RSOBJS_S_SEARCH_PARAMS
        itSearchParamsTable = New RSOBJS_T_SEARCH_ATTR

        slResults = New OSParameterList

        etNodes = Nothing : etNodeProperties = Nothing
        If Not RFCGetNodes(siIParams, isSearchParams, itSearchParamsTable, _
                           etNodes, etNodeProperties, peMsgList) Then
            Return slResults
        End If

        If etNodeProperties.Count > 0 Then
            For Each suProperty In etNodeProperties
                With suProperty
                    slResults.Add(New OSParameter(.PROP_KEY, .PROP_NAME, OSSearchAttrType.StringVal, .PROP_VALUE))
                End With
            Next
        End If

        Return slResults
    End Function

    ''' <summary>
    ''' Save check. The wrapper's Boolean is not used directly, because OVERALL_OK already holds the
    ''' return-code verdict. Structure2CheckResult then adds the tech-name and authorization rules,
    ''' so OverallOK is True only when all three hold.
    ''' </summary>
    Function CheckSaveObject(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByVal piObjTechName As String, ByRef peMsgList As BExMessages) As OSCheckResult Implements IOSDataProvider.CheckSaveObject
        Dim siInputParams As New RSOBJS_S_CHECK_RFC
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST

        With siInputParams
            .CHECK_TYPE = CheckType2String(OSCheckType.Save)
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_KEY = piObjKey
            .OBJ_TECHNAME = piObjTechName
        End With

        siCheckResults = Nothing : etWhereUsedList = Nothing
        RFCCheck(siInputParams, siCheckResults, etWhereUsedList, peMsgList)

        Return Structure2CheckResult(siCheckResults, etWhereUsedList)
    End Function

    ''' <summary>
    ''' Checks a deletion without performing it. CHECK_ONLY is "X" and both override flags are
    ''' blank, so under RFCDelete's rules any lock or any where-used entry makes OverallOK False.
    ''' </summary>
    Function CheckDeleteObject(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByVal piObjTechName As String, ByRef peMsgList As BExMessages) As OSCheckResult Implements IOSDataProvider.CheckDeleteObject
        Dim isInputParams As New RSOBJS_S_DELETE_RFC
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim isDeleteOptions As RSOBJS_S_DELETE_OPTIONS
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST

        With isInputParams
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_KEY = piObjKey
            .OBJ_TECHNAME = piObjTechName
        End With

        isDeleteOptions = New RSOBJS_S_DELETE_OPTIONS
        With isDeleteOptions
            .CHECK_ONLY = Boolean2String(True)
            .DELETE_IF_LOCKED = Boolean2String(False)
            .DELETE_IF_USED = Boolean2String(False)
        End With

        siCheckResults = Nothing : etWhereUsedList = Nothing
        RFCDelete(isInputParams, isDeleteOptions, siCheckResults, etWhereUsedList, peMsgList)

        Return Structure2CheckResult(siCheckResults, etWhereUsedList)
    End Function

    ''' <summary>
    ''' Performs the deletion with the caller's overrides. The result is built field by field rather
    ''' than through Structure2CheckResult, so the tech-name rule there is not applied and
    ''' TechNameOK keeps its default. Deleted simply mirrors the OVERALL_OK verdict that RFCDelete
    ''' wrote.
    ''' </summary>
    Function DeleteObject(ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByVal piObjTechName As String, ByVal piCanDeleteIfLockedBySameUser As Boolean, ByVal piCanDeleteIfUsed As Boolean, ByRef peMsgList As BExMessages) As OSDeleteResult Implements IOSDataProvider.DeleteObject
        Dim isInputParams As New RSOBJS_S_DELETE_RFC
        Dim siCheckResults As RSOBJS_S_CHECK_RESULT_RFC
        Dim isDeleteOptions As RSOBJS_S_DELETE_OPTIONS
        Dim etWhereUsedList As RSOBJS_T_WHERE_USED_LIST
        Dim suDeleteResult As OSDeleteResult

        With isInputParams
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_KEY = piObjKey
            .OBJ_TECHNAME = piObjTechName
        End With

        isDeleteOptions = New RSOBJS_S_DELETE_OPTIONS
        With isDeleteOptions
            .CHECK_ONLY = Boolean2String(False)
            .DELETE_IF_LOCKED = Boolean2String(piCanDeleteIfLockedBySameUser)
            .DELETE_IF_USED = Boolean2String(piCanDeleteIfUsed)
        End With

        siCheckResults = Nothing : etWhereUsedList = Nothing
        RFCDelete(isInputParams, isDeleteOptions, siCheckResults, etWhereUsedList, peMsgList)

        suDeleteResult = New OSDeleteResult
        With suDeleteResult
            .CheckResult.OverallOK = String2Boolean(siCheckResults.OVERALL_OK)
            .CheckResult.Authorized = String2Boolean(siCheckResults.AUTHORIZED)
            .CheckResult.ObjExists = String2Boolean(siCheckResults.OBJ_EXISTS)
            .CheckResult.ObjLockedByUser = String2Boolean(siCheckResults.LOCKED)
            .CheckResult.LockUser = siCheckResults.LOCKUSER
            .CheckResult.WhereUsedList = CreateWhereUsedListFromServerTable(etWhereUsedList)
            .Deleted = .CheckResult.OverallOK
        End With

        Return suDeleteResult
    End Function

    ''' <summary>
    ''' Reads one type's history in open mode. Entries copy the raw fields without validation and
    ''' without the text fallbacks of Structure2NodeData. A failed call returns Nothing, unlike
    ''' GetProperties.
    ''' </summary>
    Function GetHistory(ByVal piObjType As BExObjectType, ByRef peMessages As BExMessages) As OSHistory Implements IOSDataProvider.GetHistory
        Dim siIParams As RSOBJS_S_INPUT_PARAMS
        Dim itSearchParamsTable As RSOBJS_T_SEARCH_ATTR
        Dim isSearchParams As RSOBJS_S_SEARCH_PARAMS
        Dim suHistory As New OSHistory
        Dim suHistoryEntry As OSHistoryEntry
        Dim etNodes As RSOBJS_T_NODES_RFC
        Dim etNodeProperties As RSOBJS_T_NODE_PROPERTIES
        Dim iMsgList As BExMessages

        siIParams = New RSOBJS_S_INPUT_PARAMS
        With siIParams
            .DISP_MODE = Mode2String(OSMode.Open)
            .OBJ_TYPE = ObjectType2String(piObjType)
            .OBJ_VIEW = "HI"
            .EXPAND_NODE_ID = ""
        End With
        'History has to search for each objtype in each call, even on client mode
        'because it is having union semantic not concat semantic
        isSearchParams = New RSOBJS_S_SEARCH_PARAMS
        itSearchParamsTable = New RSOBJS_T_SEARCH_ATTR
        etNodes = Nothing : etNodeProperties = Nothing : iMsgList = Nothing
        If RFCGetNodes(siIParams, isSearchParams, itSearchParamsTable, _
                       etNodes, etNodeProperties, peMessages) Then
            suHistory = New OSHistory

            For Each iNode As RSOBJS_S_NODES_RFC In etNodes
                'General information
                suHistoryEntry = New OSHistoryEntry
                With suHistoryEntry
                    .ObjectInformation.ObjType = String2ObjectType(iNode.SUBOBJECT_TYPE)
                    .ObjectInformation.ObjKey = iNode.OBJ_KEY
                    .ObjectInformation.ObjTechName = iNode.OBJ_TECHNAME
                    .ObjectInformation.ObjText = iNode.OBJ_TEXT
                    .ObjectInformation.AttributeKey = iNode.ATTRIB_KEY
                    .ObjectInformation.AttributeText = iNode.ATTRIB_TEXT
                End With
                suHistory.Add(suHistoryEntry)
            Next
            Return suHistory
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Lists the user's roles in save mode. The first node is treated as an index node: its direct
    ''' children are re-parented to empty and it is removed. The remaining nodes are validated as
    ''' role nodes. Messages are collected into a local list and discarded, and a failed call yields
    ''' an empty table.
    ''' </summary>
    Function GetAssignedPFCGRoles() As OSNodesTable Implements IOSDataProvider.GetAssignedPFCGRoles
        Dim siIParams As New RSOBJS_S_INPUT_PARAMS
        Dim isSearchParams As RSOBJS_S_SEARCH_PARAMS
        Dim itSearchParamsTable As RSOBJS_T_SEARCH_ATTR
        Dim enResult As OSNodesTable
        Dim iRoleData As OSNodeData
        Dim iMsgList As BExMessages
        Dim iResultOK As Boolean
        Dim etNodes As RSOBJS_T_NODES_RFC
        Dim etNodeProperties As RSOBJS_T_NODE_PROPERTIES
        Dim suNode As RSOBJS_S_NODES_RFC
        Dim suIndexNode As RSOBJS_S_NODES_RFC

        With siIParams
            .DISP_MODE = Mode2String(OSMode.Save)
            .OBJ_TYPE = ObjectType2String(BExObjectType.PFCGRole)
            .OBJ_VIEW = "RO"
            .EXPAND_NODE_ID = ""
        End With

        isSearchParams = New RSOBJS_S_SEARCH_PARAMS
        itSearchParamsTable = New RSOBJS_T_SEARCH_ATTR

        enResult = New OSNodesTable

        etNodes = Nothing : etNodeProperties = Nothing : iMsgList = Nothing
        iResultOK = RFCGetNodes(siIParams, isSearchParams, itSearchParamsTable, _
                                etNodes, etNodeProperties, iMsgList)
        If iResultOK Then
            If etNodes.Count > 0 Then
                suIndexNode = etNodes(0)
                For Each suNode In etNodes
                    If suNode.PARENT_ID = suIndexNode.NODE_ID Then
                        suNode.PARENT_ID = String.Empty 'client logic should be satisfied
                    End If
                Next
                etNodes.RemoveAt(0) 'Node "All roles" is removed
            End If

            For Each suNode In etNodes
                iRoleData = Structure2NodeData(suNode, True, BExObjectType.PFCGRole)
                If Not iRoleData Is Nothing Then enResult.Add(iRoleData)
            Next
        End If

        Return enResult
    End Function

    ''' <summary>
    ''' Calls the message function with the fixed string "0000" and discards both the returned
    ''' messages and the result.
    ''' </summary>
    Sub ClearServerMessageHandler() Implements IOSDataProvider.ClearServerMessageHandler
        Dim iResponse As BExMessages = Nothing
        Dim iLastNCalls As String

        iLastNCalls = "0000"
        RFCGetMessages(iLastNCalls, iResponse)
    End Sub

#End Region 'server calls

End Class 'Connectivity.OSDataProvider70 
