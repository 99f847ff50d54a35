' Declares the backend operations for opening and saving objects: reading and searching nodes,
' creating, renaming and deleting folders and folder entries, keeping a per-type history, reading
' properties, and checking and deleting objects. OSContext holds one implementation as DataProv,
' so callers reach the backend through these members. Every member except GetObjTypeInfo,
' GetAssignedPFCGRoles and ClearServerMessageHandler takes a ByRef BExMsg.BExMessages through
' which messages come back beside the return value. Objects are addressed by a BExObjectType plus
' a string key, and folders by a view ID plus a folder key.
Imports dramevel.bi.et.common

Friend Interface IOSDataProvider

#Region "Functions"
    ''' <summary>
    ''' Input arrives in one ByVal parameter object, while both OSGetNodesEParams and OSNodeData
    ''' come back through ByRef arguments beside the Boolean, so callers must pass variables to
    ''' receive them.
    ''' </summary>
    Function GetNodes(ByVal pIParams As OSGetNodesIParams, _
                       ByRef pEParams As OSGetNodesEParams, _
                       ByRef pViewNodeData As OSNodeData, _
                       ByRef peMsgList As BExMsg.BExMessages) _
                       As Boolean

    ''' <summary>
    ''' Matching nodes come back as the return value rather than through ByRef arguments.
    ''' </summary>
    Function SearchNodes(ByVal piParams As OSSearchParams, _
                         ByRef peMsgList As BExMsg.BExMessages) _
                         As OSNodesTable

    Function GetObjTypeInfo(ByVal piObjType As BExObjects.BExObjectType) As OSObjTypeInfo

    Function UpdateHistoryEntry(ByVal piObjType As BExObjects.BExObjectType, _
                                ByVal piObjKey As String, _
                                ByRef peMsgList As BExMsg.BExMessages) _
                                As Boolean

    ''' <summary>
    ''' Folder and folder-entry creation return an OSNodeData instead of a Boolean.
    ''' </summary>
    Function CreateFolder(ByVal piViewID As String, _
                          ByVal piParentFolderKey As String, _
                          ByVal piText As String, _
                          ByRef peMsgList As BExMsg.BExMessages) _
                          As OSNodeData

    Function CreateFolderEntry(ByVal piViewID As String, _
                               ByVal piObjType As BExObjects.BExObjectType, _
                               ByVal piObjKey As String, _
                               ByVal piText As String, _
                               ByVal piParentFolderKey As String, _
                               ByRef peMsgList As BExMsg.BExMessages) _
                               As OSNodeData

    Function DeleteHistoryEntry(ByVal piObjType As BExObjects.BExObjectType, _
                                ByVal piObjKey As String, _
                                ByRef peMsgList As BExMsg.BExMessages) _
                                As Boolean

    ''' <summary>
    ''' Folder, folder-entry and object deletion all return an OSDeleteResult rather than a plain
    ''' Boolean.
    ''' </summary>
    Function DeleteFolder(ByVal piViewID As String, _
                          ByVal piFolderKey As String, _
                          ByRef peMsgList As BExMsg.BExMessages) _
                          As OSDeleteResult

    Function DeleteFolderEntry(ByVal piViewID As String, _
                                ByVal piObjKey As String, _
                                ByVal piFolderObjKey As String, _
                               ByRef peMsgList As BExMsg.BExMessages) _
                               As OSDeleteResult

    Function RenameFolder(ByVal piViewID As String, _
                          ByVal piParentFolderKey As String, _
                          ByVal piText As String, _
                          ByRef peMsgList As BExMsg.BExMessages) _
                          As Boolean

    Function GetProperties(ByVal piObjType As BExObjects.BExObjectType, _
                           ByVal piObjKey As String, _
                           ByRef peMsgList As BExMsg.BExMessages) _
                           As OSParameterList


    ''' <summary>
    ''' Both checks take the technical name beside type and key, as DeleteObject does, and return an
    ''' OSCheckResult.
    ''' </summary>
    Function CheckDeleteObject(ByVal piObjType As BExObjects.BExObjectType, _
                              ByVal piObjKey As String, _
                              ByVal piObjTechName As String, _
                               ByRef peMsgList As BExMsg.BExMessages) _
                               As OSCheckResult

    Function CheckSaveObject(ByVal piObjType As BExObjects.BExObjectType, _
                              ByVal piObjKey As String, _
                              ByVal piObjTechName As String, _
                               ByRef peMsgList As BExMsg.BExMessages) _
                               As OSCheckResult

    ''' <summary>
    ''' The two Boolean flags travel with the request and govern deletion of objects locked by the
    ''' same user and of objects still in use.
    ''' </summary>
    Function DeleteObject(ByVal piObjType As BExObjects.BExObjectType, _
                              ByVal piObjKey As String, _
                              ByVal piObjTechName As String, _
                              ByVal piCanDeleteIfLockedBySameUser As Boolean, _
                              ByVal piCanDeleteIfUsed As Boolean, _
                               ByRef peMsgList As BExMsg.BExMessages) _
                               As OSDeleteResult

    ''' <summary>
    ''' History is read per object type, matching UpdateHistoryEntry and DeleteHistoryEntry, which
    ''' also take the type.
    ''' </summary>
    Function GetHistory(ByVal piObjType As BExObjects.BExObjectType, _
                               ByRef peMsgList As BExMsg.BExMessages) _
                               As OSHistory

    Function GetAssignedPFCGRoles() As OSNodesTable

    Sub ClearServerMessageHandler()
#End Region

End Interface
