' Declares the service contract that callers use to open, save, file, delete and look up the
' history and where-used lists of BEx objects. Every method except UserHasAssignedPFCGRoles takes
' an optional ByRef BExMessages, so an implementation can hand a message collection back through
' the caller's own variable. SaveObjectAsNew returns the OSSaveAsNewResult that
' PostProcessSaveAsNew then takes as its input.
Imports dramevel.bi.et.common.BExObjects
Imports dramevel.bi.et.common.BExMsg


Public Interface IOSServicesProvider

    ''' <summary>
    ''' Only pServiceObjType is required. When they are omitted, the sub-type array and parent form
    ''' default to Nothing and the dialog title defaults to an empty string.
    ''' </summary>
    Function OpenObject(ByVal pServiceObjType As BExObjectType, _
                        Optional ByVal pSelectableSubObjTypes As BExObjectType() = Nothing, _
                        Optional ByVal pParentForm As System.Windows.Forms.Form = Nothing, _
                        Optional ByVal pDlgTitle As String = "", _
                        Optional ByRef peMessages As BExMessages = Nothing) As OSOpenResult


    Function SaveObjectAsNew(ByVal pObjectType As BExObjectType, _
                             Optional ByVal pTechName As String = "", _
                             Optional ByVal pText As String = "", _
                             Optional ByVal pParentForm As System.Windows.Forms.Form = Nothing, _
                             Optional ByVal pDlgTitle As String = "", _
                             Optional ByRef peMessages As BExMessages = Nothing) As OSSaveAsNewResult

    ''' <summary>
    ''' Takes the result of SaveObjectAsNew, so it is called after that save. It reports the history
    ''' update and the folder update as two separate flags.
    ''' </summary>
    Function PostProcessSaveAsNew(ByVal pSaveResult As OSSaveAsNewResult, Optional ByRef peMessages As BExMessages = Nothing) As OSPostProcSaveAsNewResult

    Function CreateObjectRefInFolder(ByVal piObjType As BExObjectType, _
                                     ByVal piObjKey As String, _
                                     ByVal piObjText As String, _
                                     ByVal piCreateIn As OSFolderView, _
                                     Optional ByVal pParentForm As System.Windows.Forms.Form = Nothing, _
                                     Optional ByVal pDlgTitle As String = "", _
                                     Optional ByRef peMessages As BExMessages = Nothing) As OSCreateFolderRefResult


    ''' <summary>
    ''' The returned OSDeleteResult holds a Deleted flag next to a full OSCheckResult, so the check
    ''' outcome comes back together with the delete outcome, including when pCheckOnly is set.
    ''' </summary>
    Function DeleteObject(ByVal pObjType As BExObjectType, ByVal pObjKey As String, ByVal pCheckOnly As Boolean, ByVal pSilent As Boolean, _
                            Optional ByVal pCanDeleteIfLockedBySameUser As Boolean = False, _
                            Optional ByVal pParentForm As System.Windows.Forms.Form = Nothing, _
                            Optional ByVal pDlgTitle As String = "", _
                            Optional ByRef peMessages As BExMessages = Nothing) As OSDeleteResult

    Function UpdateHistoryEntry(ByVal pObjType As BExObjectType, ByVal pObjKey As String, Optional ByRef peMessages As BExMessages = Nothing) As Boolean

    Function GetHistory(ByVal pObjType As BExObjectType, Optional ByRef peMessages As BExMessages = Nothing) As OSHistory

    Function GetWhereUsedList(ByVal pObjType As BExObjectType, ByVal pObjKey As String, Optional ByRef peMessages As BExMessages = Nothing) As OSWhereUsedList

    Function UserHasAssignedPFCGRoles() As Boolean

End Interface
