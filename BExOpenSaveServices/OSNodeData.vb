''OSNodeData object: returned by each server request (see: OSGetNodesEParams)
Friend Class OSNodeData
    Public NodeID As String               'node id to be used to request childs and 
    Public ParentID As String             '..to fill child collections
    Public Text As String                 'node text (to be displayed)
    Public ObjType As dramevel.bi.et.common.BExObjects.BExObjectType       'object type
    Public ObjKeyInt As String            'obj id 
    Public TechName As String             'tech name
    Public AttributeKey As String         'attribute key/id (first one in list of two)
    Public AttributeText As String        'item second attribute text
    Public LastChangedIsInitial As Boolean  'true: lastChanged date is initial
    Public LastChanged As DateTime        'last changed date of object / folder
    Public IsFolder As Boolean
    Public RoleKey As String

    ''Returns true, if two node datas are equal
    Public Function IsEqual(ByVal pOther As OSNodeData) As Boolean
        Dim loOther As OSNodeData
        ' pOther must not be Nothing, because its fields are read without a check.
        loOther = pOther
        ' Every field is compared, including LastChanged when LastChangedIsInitial is true.
        ' String fields use VB operators, so Nothing equals "".
        If Me.NodeID <> loOther.NodeID Then
            Return False
        End If
        If Me.ParentID <> loOther.ParentID Then
            Return False
        End If
        If Me.Text <> loOther.Text Then
            Return False
        End If
        If Me.ObjType <> loOther.ObjType Then
            Return False
        End If
        If Me.ObjKeyInt <> loOther.ObjKeyInt Then
            Return False
        End If
        If Me.TechName <> loOther.TechName Then
            Return False
        End If
        If Me.AttributeKey <> loOther.AttributeKey Then
            Return False
        End If
        If Me.AttributeText <> loOther.AttributeText Then
            Return False
        End If
        If Me.LastChangedIsInitial <> loOther.LastChangedIsInitial Then
            Return False
        End If
        If Me.LastChanged <> loOther.LastChanged Then
            Return False
        End If
        If Me.IsFolder <> loOther.IsFolder Then
            Return False
        End If
        If Me.RoleKey <> loOther.RoleKey Then
            Return False
        End If
        loOther = Nothing
        Return True
    End Function

    ''Returns a string containing the node info for debug purposes
    Public ReadOnly Property DisplayString() As String
        Get
            ' Example: "Node: N1/P1 Object: K1/Sales".
            Return "Node: " & NodeID & "/" & ParentID & " Object: " & ObjKeyInt & "/" & Text
        End Get
    End Property

    ''Clones this node
    Public Function Clone() As OSNodeData
        ' The shallow copy shares only immutable strings, so changing the clone's fields
        ' leaves this node as it was.
        Return CType(Me.MemberwiseClone, OSNodeData)
    End Function
End Class

''Collection of nodes
Friend Class OSNodesTable : Inherits CollectionBase
    ''Add a node to the collection
    Public Sub Add(ByVal pNodeData As OSNodeData)
        List.Add(pNodeData)
    End Sub

    ''IsEqual method: determinbes if nodes tables have equal nodes
    Public Overloads Function IsEqual(ByVal pOther As OSNodesTable) As Boolean
        Dim liCnt As Integer
        Dim loOwn As OSNodeData
        Dim loOther As OSNodeData
        If pOther Is Nothing Then
            Return False
        End If
        ' Order matters, so tables holding the same nodes in a different order are not equal.
        If Me.Count <> pOther.Count Then
            Return False
        End If
        ' The indexer is 1-based, hence the loop from 1 to Count.
        For liCnt = 1 To Me.Count
            loOwn = Me.Item(liCnt)
            loOther = pOther.Item(liCnt)
            If Not loOwn.IsEqual(loOther) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''Insert a node into a given position
    Public Sub Insert(ByVal piIndex As Integer, _
                      ByVal piNodeData As OSNodeData)
        Dim liCnt As Integer
        Dim loListEntry As OSNodeData
        Dim loHelpCollection As Microsoft.VisualBasic.Collection

        ' piIndex is zero-based, unlike Item, and values below 0 or above Count are ignored
        ' without error.
        If piIndex < 0 Then
            'bad index - do nothing
            Exit Sub
        End If

        If piIndex > List.Count Then
            'bad index - do nothing
            Exit Sub
        End If

        liCnt = 0
        ' The list is rebuilt through a copy so that the new node lands before the entry at
        ' piIndex, e.g. inserting X at 1 into [A, B] gives [A, X, B].
        loHelpCollection = New Microsoft.VisualBasic.Collection

        If List.Count = 0 Then
            'special care for first entry
            loHelpCollection.Add(piNodeData)
        Else
            'copy every entry to the collection
            For Each loListEntry In List
                'correct index? insert it into the collection
                If liCnt = piIndex Then
                    loHelpCollection.Add(piNodeData)
                End If
                'add the current entry
                loHelpCollection.Add(loListEntry)
                liCnt += 1
            Next
            'index at the end? append it
            If liCnt = piIndex Then
                loHelpCollection.Add(piNodeData)
            End If
        End If

        'clear current collection
        List.Clear()
        'insert help collection entries
        For Each loListEntry In loHelpCollection
            List.Add(loListEntry)
        Next
    End Sub

    ''indexer
    Default Public Property Item(ByVal pIndex As Integer) As OSNodeData
        Get
            ' This index is 1-based, so Item(1) is the first node and Item(0) throws
            ' ArgumentOutOfRangeException.
            Return CType(List.Item(pIndex - 1), OSNodeData)
        End Get
        Set(ByVal Value As OSNodeData)
            List.Item(pIndex - 1) = Value
        End Set
    End Property

    ''returns a string containing the node info for debug purposes
    Public ReadOnly Property DisplayString() As String
        Get
            Dim liCnt As Integer
            Dim loNode As OSNodeData
            Dim lsResult As String = ""
            ' An empty table gives "".
            For liCnt = 1 To Me.Count
                loNode = Me.Item(liCnt)
                lsResult &= vbTab & loNode.DisplayString & vbCrLf
            Next
            Return lsResult
        End Get
    End Property

    Public Function Remove(ByVal pNodeData As OSNodeData) As Boolean
        Dim liCnt As Integer
        For liCnt = 1 To Me.Count
            If Me.Item(liCnt).IsEqual(pNodeData) Then
                Exit For
            End If
        Next
        ' Without a match the loop ends with liCnt = Count + 1, which tells a hit from a miss,
        ' and an empty table returns False.
        If liCnt <= Me.Count Then
            ' RemoveAt is zero-based, hence the minus one.
            Me.RemoveAt(liCnt - 1)
            Return True
        Else
            Return False
        End If
    End Function
End Class
