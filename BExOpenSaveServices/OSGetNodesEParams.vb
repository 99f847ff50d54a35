''' <summary>
''' This class contains output parameters of the GetNodes() methods.
''' </summary>
Friend Class OSGetNodesEParams
    ''' <summary>
    ''' Only NodesTable is compared; Properties plays no part in equality. The same reference counts
    ''' as equal, and that includes both tables being Nothing.
    ''' </summary>
    Public Function IsEqual(ByVal pOther As OSGetNodesEParams) As Boolean
        If pOther Is Nothing Then
            Return False
        End If
        If pOther.NodesTable Is NodesTable Then
            Return True
        End If
        ' Returns False when only this instance lacks a table. When only pOther's table is
        ' Nothing, OSNodesTable.IsEqual decides.
        If pOther.NodesTable IsNot Nothing And NodesTable Is Nothing Then
            Return False
        End If
        Return NodesTable.IsEqual(pOther.NodesTable)
    End Function

    Public Function OutputAsString() As String
        If NodesTable Is Nothing Then
            Return vbTab & "Nothing"
        Else
            Return NodesTable.DisplayString
        End If
    End Function

    Public NodesTable As OSNodesTable
    Public Properties As OSParameterList
End Class
