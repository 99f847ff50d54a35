' Adapts IRSOBJS_RFC_INTERFACE onto the BExGeneratedRSOBJS_RFC_INTERFACE_2 proxy for node
' retrieval, reference changes, initialisation, checks and deletion. Every method forwards all of
' its ByRef arguments, but in the proxy's order rather than the interface's. As a result, outputs
' such as eSubRc and the message tables are written by the proxy directly into the caller's
' variables. This class gives the proxy a connection only in the SAPConnection setter.
Imports dramevel.bi.et.Communication.RSOBJS_RFC_INTERFACE
Friend Class RSOBJS_RFC_INTERFACErfc
    Implements IRSOBJS_RFC_INTERFACE
    Private pFUGR As BExGeneratedRSOBJS_RFC_INTERFACE_2
    Private pConnection As BExSAPConnection

    Public Sub New()
        pFUGR = New BExGeneratedRSOBJS_RFC_INTERFACE_2
    End Sub


    Public Property SAPConnection() As BExSAPConnection Implements IRSOBJS_RFC_INTERFACE.SAPConnection
        Get
            Return pConnection
        End Get
        Set(ByVal Value As BExSAPConnection)
            pConnection = Value
            ' Nothing resets the proxy's connection instead of dereferencing a missing wrapper.
            If Value Is Nothing Then
                pFUGR.Connection = Nothing
            Else
                pFUGR.Connection = pConnection.Connection
            End If
        End Set
    End Property

    Public Overloads Sub RSOBJS_GET_NODES(ByRef isParams As RSOBJS_S_INPUT_PARAMS, ByRef isSearchParams As RSOBJS_S_SEARCH_PARAMS, ByRef itSearchAttributes As RSOBJS_T_SEARCH_ATTR, ByRef etNodes As RSOBJS_T_NODES_RFC, ByRef etNodeProperties As RSOBJS_T_NODE_PROPERTIES, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer) Implements IRSOBJS_RFC_INTERFACE.RSOBJS_GET_NODES
        ' eSubRc moves to fourth place, and etNodeProperties comes before etNodes. The order
        ' follows the proxy, not this method's declaration.
        pFUGR.RSOBJS_GET_NODES(isParams, isSearchParams, itSearchAttributes, eSubRc, etNodeProperties, etNodes, etMessages)
    End Sub

    Public Overloads Sub RSOBJS_GET_NODES_X(ByRef isParams As RSOBJS_S_INPUT_PARAMS, ByRef isSearchParams As RSOBJS_S_SEARCH_PARAMS, ByRef itSearchAttributes As RSOBJS_T_SEARCH_ATTR, ByRef etNodes As RSOBJS_T_NODES_RFC, ByRef etNodeProperties As RSOBJS_T_NODE_PROPERTIES, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer) Implements IRSOBJS_RFC_INTERFACE.RSOBJS_GET_NODES_X
        ' The X variant uses yet another order, with eSubRc third and itSearchAttributes last. It
        ' cannot reuse the argument list of RSOBJS_GET_NODES.
        pFUGR.RSOBJS_GET_NODES_X(isParams, isSearchParams, eSubRc, etMessages, etNodeProperties, etNodes, itSearchAttributes)
    End Sub

    Public Overloads Sub RSOBJS_ALTER_NODE_REFS(ByRef isParams As RSOBJS_S_ALTER_NODE_REFS_RFC, ByRef isDeleteOptions As RSOBJS_S_DELETE_OPTIONS, ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, ByRef esNewNode As RSOBJS_S_NODES_RFC, ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer) Implements IRSOBJS_RFC_INTERFACE.RSOBJS_ALTER_NODE_REFS
        ' isDeleteOptions comes before isParams here, and eSubRc sits between esNewNode and
        ' etWhereUsedList.
        pFUGR.RSOBJS_ALTER_NODE_REFS(isDeleteOptions, isParams, esCheckResult, esNewNode, eSubRc, etWhereUsedList, etMessages)
    End Sub

    Public Overloads Sub RSOBJS_INIT(ByRef isParams As RSOBJS_S_INIT_PARAMS_RFC, ByRef esInitParams As RSOBJS_S_INIT_VALUES_RFC, ByRef etInitParamsTable As RSOBJS_T_DISP_VALUES_RFC, ByRef etSearchAttributes As RSOBJS_T_SEARCH_ATTR, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer) Implements IRSOBJS_RFC_INTERFACE.RSOBJS_INIT
        ' esInitParams stays second, and eSubRc moves ahead of the two tables and the messages.
        pFUGR.RSOBJS_INIT(isParams, esInitParams, eSubRc, etInitParamsTable, etSearchAttributes, etMessages)
    End Sub

    Public Overloads Sub RSOBJS_CHECK(ByRef isParams As RSOBJS_S_CHECK_RFC, ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer) Implements IRSOBJS_RFC_INTERFACE.RSOBJS_CHECK
        ' eSubRc moves up to third place, ahead of the where-used list and the messages.
        pFUGR.RSOBJS_CHECK(isParams, esCheckResult, eSubRc, etWhereUsedList, etMessages)
    End Sub

    Public Overloads Sub RSOBJS_DELETE(ByRef isParams As RSOBJS_S_DELETE_RFC, ByRef isDeleteOptions As RSOBJS_S_DELETE_OPTIONS, ByRef esCheckResult As RSOBJS_S_CHECK_RESULT_RFC, ByRef etWhereUsedList As RSOBJS_T_WHERE_USED_LIST, ByRef etMessages As BICS_PROV_T_MESSAGE, ByRef eSubRc As Integer) Implements IRSOBJS_RFC_INTERFACE.RSOBJS_DELETE
        ' Like RSOBJS_ALTER_NODE_REFS, this call puts the delete options before isParams.
        pFUGR.RSOBJS_DELETE(isDeleteOptions, isParams, esCheckResult, eSubRc, etWhereUsedList, etMessages)
    End Sub

End Class
