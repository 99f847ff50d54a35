' Declares the RSOBJS remote calls, which run over the connection held in SAPConnection. Each call
' takes a parameter structure first and ends with etMessages and eSubRc, so the message table and
' the status always come back together. Every parameter is ByRef, including the inputs with is and
' it prefixes, so an implementation may overwrite what the caller passes.
Imports dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE

Public Interface IRSOBJS_RFC_INTERFACE
    Property SAPConnection() As BExSAPConnection
    Sub RSOBJS_GET_NODES(ByRef isParams As RSOBJS_S_INPUT_PARAMS, ByRef isSearchParams As RSOBJS_S_SEARCH_PARAMS, ByRef itSearchAttributes As RSOBJS_T_SEARCH_ATTR, ByRef etNodes As RSOBJS_T_NODES_RFC, ByRef etNodeProperties As RSOBJS_T_NODE_PROPERTIES, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer)
    ''' <summary>
    ''' RSOBJS_GET_NODES_X has exactly the same parameter list as RSOBJS_GET_NODES, so callers can
    ''' switch between the two without changing their arguments.
    ''' </summary>
    Sub RSOBJS_GET_NODES_X(ByRef isParams As RSOBJS_S_INPUT_PARAMS, ByRef isSearchParams As RSOBJS_S_SEARCH_PARAMS, ByRef itSearchAttributes As RSOBJS_T_SEARCH_ATTR, ByRef etNodes As RSOBJS_T_NODES_RFC, ByRef etNodeProperties As RSOBJS_T_NODE_PROPERTIES, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer)
    ''' <summary>
    ''' This call returns the same esCheckResult and etWhereUsedList as RSOBJS_CHECK and
    ''' RSOBJS_DELETE. It also takes the isDeleteOptions of RSOBJS_DELETE, and it is the only call
    ''' that returns esNewNode.
    ''' </summary>
    Sub RSOBJS_ALTER_NODE_REFS(ByRef isParams As RSOBJS_S_ALTER_NODE_REFS_RFC, ByRef isDeleteOptions As RSOBJS_S_DELETE_OPTIONS, ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, ByRef esNewNode As RSOBJS_S_NODES_RFC, ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer)
    Sub RSOBJS_INIT(ByRef isParams As RSOBJS_S_INIT_PARAMS_RFC, ByRef esInitParams As RSOBJS_S_INIT_VALUES_RFC, ByRef etInitParamsTable As RSOBJS_T_DISP_VALUES_RFC, ByRef etSearchAttributes As RSOBJS_T_SEARCH_ATTR, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer)
    Sub RSOBJS_CHECK(ByRef isParams As RSOBJS_S_CHECK_RFC, ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer)
    Sub RSOBJS_DELETE(ByRef isParams As RSOBJS_S_DELETE_RFC, ByRef isDeleteOptions As RSOBJS_S_DELETE_OPTIONS, ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer)
End Interface
