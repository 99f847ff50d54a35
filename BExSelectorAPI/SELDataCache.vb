''' <summary>
''' Keeps SelCacheEntry objects in one shared, string-keyed table that Add fills, GetValue reads and
''' ClearCache empties.
''' </summary>
Public Class SELDataCache

    Private Shared psHashTable As New Hashtable()

    Public Shared Sub Add(ByVal pEntry As SelCacheEntry)
        ' A repeated key is ignored, so the first entry stored stays until ClearCache.
        If psHashTable.ContainsKey(pEntry.Key) = False Then
            psHashTable.Add(pEntry.Key, pEntry)
        End If
    End Sub

    Public Shared Function GetValue(ByVal iKey As String) As SelCacheEntry
        ' Unknown keys also give Nothing, because Hashtable.Item returns Nothing for a missing
        ' key.
        If Not iKey Is Nothing Then
            Return CType(psHashTable.Item(iKey), SelCacheEntry)
        Else
            Return Nothing
        End If
    End Function

    Public Shared Sub ClearCache()
        psHashTable.Clear()
    End Sub


End Class

Public Class SelCacheEntry
    Friend Key As String
    Friend Value As Object

    Friend Sub New(ByVal iKey As String, ByVal iValue As Object)
        Key = iKey
        Value = iValue
    End Sub

End Class
