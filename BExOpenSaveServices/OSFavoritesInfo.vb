' Keeps folder records in a Hashtable keyed by FolderID. Add rejects input by returning False
' instead of throwing, Item returns Nothing for unknown IDs, and Remove reports whether an entry
' existed.
Imports dramevel.bi.et.BExOpenSaveServices.OSResourceManager

Friend Class OSFolderList

    Private mFolders As New Collections.Hashtable

    Public Function Add(ByVal pFolder As OSFolderInfo) As Boolean

        If pFolder Is Nothing Then
            Return False
        End If

        ' In VB a Nothing string equals String.Empty here, so both missing and blank IDs are
        ' rejected.
        If pFolder.FolderID = String.Empty Then
            Return False
        End If

        ' The first folder added under an ID is kept, and later ones with the same ID are refused.
        If mFolders.ContainsKey(pFolder.FolderID) Then
            Return False
        End If

        mFolders.Add(pFolder.FolderID, pFolder)

        Return True

    End Function

    Public Function Item(ByVal pFolderID As String) As OSFolderInfo

        If Not mFolders.ContainsKey(pFolderID) Then
            Return Nothing
        End If

        Return CType(mFolders.Item(pFolderID), OSFolderInfo)

    End Function

    Public Function Remove(ByVal pFolderID As String) As Boolean

        If Not mFolders.ContainsKey(pFolderID) Then
            Return False
        End If

        mFolders.Remove(pFolderID)

        Return True

    End Function

End Class

''' <summary>
''' The list stores FolderID as the key when the folder is added, so changing FolderID later does
''' not move the entry to a new key.
''' </summary>
Friend Class OSFolderInfo

    Public FolderID As String
    Public ViewID As String
    Public IsRoot As Boolean
    Public NodeData As OSNodeData

End Class
