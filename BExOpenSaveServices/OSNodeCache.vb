''' <summary>
''' Two-level cache that maps a view ID to a table keyed by the request params' Key, whose
''' values are OSNodeCacheEntry objects. Every public method locks on the instance.
''' </summary>
Friend Class OSNodeCache

    Private mCache As New Hashtable

    ''Add a node list 
    Public Overloads Function Add(ByVal pIParams As OSGetNodesIParams, ByVal pEParams As OSGetNodesEParams) As Boolean
        ' Returns False when either argument is Nothing, and True when the entry was stored or
        ' an equal one is already cached. Differing content under the same key is replaced.
        Dim loViewCache As Hashtable
        Dim loNewEntry As OSNodeCacheEntry
        SyncLock Me
            If pIParams Is Nothing Or pEParams Is Nothing Then
                Return False
            End If

            loViewCache = Me.ViewDataCache(pIParams.ViewID)

            'key exists?
            If loViewCache.Contains(pIParams) Then
                Return False
            Else
                loNewEntry = New OSNodeCacheEntry(pIParams, pEParams)
                '                                           Key augmented by NodeID
                If loViewCache.ContainsKey(pIParams.Key) Then
                    '								Key augmented by NodeID
                    If CType(loViewCache.Item(pIParams.Key), OSNodeCacheEntry).IsEqual(loNewEntry) Then
                        'an entry was found, and it is the same as before
                        Return True
                    Else
                        'entry found but override it with new content
                        '										 Key augmented by NodeID
                        loViewCache.Remove(pIParams.Key)
                    End If
                End If
                ' The removal above is needed because Hashtable.Add throws on a duplicate key.
                loViewCache.Add(loNewEntry.InParams.Key, loNewEntry)
            End If
        End SyncLock
        Return True
    End Function

    ''distributes a collection of all nodes to the collection of its parents
    Public Function AddAllNodes(ByVal pIParams As OSGetNodesIParams, ByVal pAllNodes As OSNodesTable) As OSGetNodesEParams
        Dim loAllNodesTable As OSNodesTable
        Dim loParentNodesTable As OSNodesTable
        Dim loNodesHash As Hashtable
        Dim loEnum As IDictionaryEnumerator

        Dim loNewIParams As OSGetNodesIParams
        Dim loNewEParams As OSGetNodesEParams
        Dim loNewRetExport As OSGetNodesEParams

        Dim loNodeData As OSNodeData
        Dim lsPIParamsNodeID As String

        SyncLock Me
            'create collection of all nodes
            loAllNodesTable = New OSNodesTable

            ' Only nodes whose parent is the requested node go into the returned table, while
            ' every node is still cached under its own parent.
            lsPIParamsNodeID = pIParams.NodeID
            'distribute every entry in the node cache to its correct node key
            loNodesHash = New Hashtable
            ' Example: for request node R with A (parent R), B (parent A) and C (parent R),
            ' this gives R to [A, C] and A to [B]. Two entries are cached and [A, C] is
            ' returned.
            For Each loNodeData In pAllNodes
                'already a corresponding entry?
                If Not loNodesHash.ContainsKey(loNodeData.ParentID) Then
                    'create a new parent node
                    loParentNodesTable = New OSNodesTable
                    loNodesHash.Add(loNodeData.ParentID, loParentNodesTable)
                Else
                    loParentNodesTable = CType(loNodesHash.Item(loNodeData.ParentID), OSNodesTable)
                End If
                'add entry to parent collection
                loParentNodesTable.Add(loNodeData)
                If loNodeData.ParentID = lsPIParamsNodeID Then
                    loAllNodesTable.Add(loNodeData)
                End If
            Next

            'now, cache the node collections
            If loNodesHash.Count > 0 Then
                'go thru all nodes with children
                loEnum = loNodesHash.GetEnumerator
                ' Each parent gets its own entry through Add, which takes the same lock again.
                ' Monitor locks are re-entrant, so the thread does not block itself.
                While loEnum.MoveNext
                    'String: key of parent - node table: collection of child nodes
                    loParentNodesTable = CType(loEnum.Value, OSNodesTable)
                    'create a new iparams object for every parent node with children
                    loNewIParams = New OSGetNodesIParams(pIParams, CStr(loEnum.Key))
                    loNewEParams = New OSGetNodesEParams
                    loNewEParams.NodesTable = loParentNodesTable
                    'add new parent node
                    Me.Add(loNewIParams, loNewEParams)
                End While
            Else
                'no all nodes cached -> no nodes at all - create entry for the root node
                loNewEParams = New OSGetNodesEParams
                ' With no nodes at all, an empty table is cached for the requested params, so
                ' the node is later found as childless.
                loNewEParams.NodesTable = New OSNodesTable
                Me.Add(pIParams, loNewEParams)
            End If

            'return collection of children
            loNewRetExport = New OSGetNodesEParams
            ' This table is separate from the cached ones but holds the same node objects, so
            ' changing a node's fields shows in both.
            loNewRetExport.NodesTable = loAllNodesTable
            Return loNewRetExport
        End SyncLock
    End Function

    ''adds a node to an existing entry in the node cache
    Public Sub AddNodeToExistingEntry(ByVal piIParams As OSGetNodesIParams, ByVal piNewNode As OSNodeData)
        Dim loEntry As OSGetNodesEParams
        SyncLock Me
            loEntry = Me.GetEntry(piIParams)
            If loEntry Is Nothing Then
                ' not found - could be a Hierched node (delay computation) - no action
            Else
                ' The cached table is changed in place, so later GetEntry calls see the new
                ' node.
                loEntry.NodesTable.Add(piNewNode)
            End If
        End SyncLock
    End Sub

    ''removes a node from an existing entry in the node cache 
    Public Sub RemoveNodeFromExistingEntry(ByVal piIParams As OSGetNodesIParams, ByVal piNewNode As OSNodeData)
        Dim loEntry As OSGetNodesEParams
        SyncLock Me
            loEntry = Me.GetEntry(piIParams)
            If loEntry Is Nothing Then
                'not found - could be a Hierched node (delay computation) - no action
            Else
                ' Removes the first node equal by value, not by reference.
                loEntry.NodesTable.Remove(piNewNode)
            End If
        End SyncLock
    End Sub

    ''Returns true, if the cache contains a entry for a given set of iparams
    Public Function Contains(ByVal pIparams As OSGetNodesIParams) As Boolean
        Dim loViewCache As Hashtable
        SyncLock Me
            loViewCache = Me.ViewDataCache(pIparams.ViewID)
            ' Asking about an unknown view creates an empty table for it as a side effect.
            Return loViewCache.Contains(pIparams.Key)
        End SyncLock
    End Function

    ''Returns an entry for a given iparams object
    Public Function GetEntry(ByVal pIParams As OSGetNodesIParams) As OSGetNodesEParams
        Dim loViewCache As Hashtable
        SyncLock Me
            loViewCache = Me.ViewDataCache(pIParams.ViewID)
            If Not loViewCache.Contains(pIParams.Key) Then
                Return Nothing
            Else
                Return CType(loViewCache.Item(pIParams.Key), OSNodeCacheEntry).OutParams
            End If
        End SyncLock
    End Function

    ''clears the cache for a specified view
    Public Sub ClearViewData(ByVal piViewID As String)
        SyncLock Me
            ' Only this view's entries are dropped, and other views stay cached.
            Me.ViewDataCache(piViewID).Clear()
        End SyncLock
    End Sub

    ''the node lists for a given view
    Private ReadOnly Property ViewDataCache(ByVal piViewID As String) As Hashtable
        Get
            'if no cache exists for the requested view, create it on the fly
            If Not mCache.ContainsKey(piViewID) Then
                ' Hashtable rejects a Nothing key, so the view ID must be set.
                mCache.Add(piViewID, New Hashtable)
            End If
            Return CType(mCache.Item(piViewID), Hashtable)
        End Get
    End Property

    ''Contains an entry of desktop node details
    Private Class OSNodeCacheEntry
        Public InParams As OSGetNodesIParams
        Public OutParams As OSGetNodesEParams

        Public Sub New(ByVal pIParams As OSGetNodesIParams, ByVal pEParams As OSGetNodesEParams)
            InParams = pIParams
            OutParams = pEParams
        End Sub

        Public Function IsEqual(ByVal pOther As OSNodeCacheEntry) As Boolean
            If pOther Is Nothing Then
                Return False
            End If
            ' Both the request and the result must match for Add to keep the existing entry.
            If Not Me.InParams.IsEqual(pOther.InParams) Then
                Return False
            End If
            If Not Me.OutParams.IsEqual(pOther.OutParams) Then
                Return False
            End If
            Return True
        End Function
    End Class

    Public LastSearchParams As OSSearchParams
    Public LastSearchResult As OSNodesTable

    '*** table for view -> HashTables with cached node data
    Public ViewNodeData As New Hashtable

End Class
