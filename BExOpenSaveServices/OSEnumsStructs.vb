''' <summary>
''' Enumerations and plain-data structures that the open/save service contract and its callers
''' exchange. OSFolderView selects the folder tree that CreateObjectRefInFolder targets. The result
''' structures report each outcome as a separate flag, so a default instance has every flag False
''' and every string Nothing. OSDeleteResult nests a full OSCheckResult, which in turn carries an
''' OSWhereUsedList, so one delete result holds the check flags and where-used data alongside
''' Deleted. All five OSDataProvType members share the value zero, so comparisons between them are
''' always equal and a Select Case over them matches its first branch.
''' </summary>
Public Enum OSDataProvType
    System70
    FromSystem = System70
    FileSystem = System70
    DATAPROV_BAPI = System70
    eReal = System70
End Enum

Public Enum OSFolderView
    Favorites
    Roles
    Types
End Enum

Friend Enum OSFolderType
    General
    InfoArea
    InfoProv
    BWRole
    Favorites
End Enum

Friend Enum OSMode
    Open
    Save
End Enum

Friend Enum OSCheckType
    Save
    Delete
End Enum

Friend Enum OSListView
    Details
    List
    Properties
End Enum

Friend Enum OSDisplayType
    TextOnly
    KeyOnly
    TextAndKey
    KeyAndText
End Enum

Friend Enum OSDlgReturnCode
    Cancel
    OK
End Enum

Friend Enum OSDeleteDialogResult
    Cancel
    DeleteReference
    DeleteObject
End Enum

Friend Enum OSAlterAction
    Create
    Delete
    Rename
End Enum

Friend Enum OSNodeDataComponent
    None
    ObjectSelf
    Attribute
    LastChanged
End Enum

Public Enum OSSearchAttrType
    StringVal
    DateVal
End Enum

Public Structure OSObjectInformation
    Dim ObjType As dramevel.bi.et.common.BExObjects.BExObjectType
    Dim ObjKey As String
    Dim ObjText As String
    Dim ObjTechName As String
    Dim AttributeKey As String
    Dim AttributeText As String
End Structure

Public Structure OSFolderInformation
    Dim FolderID As String
    Dim FolderText As String
    Dim FolderViewID As String
    Dim FolderObjID As String
End Structure

Public Structure OSCreateFolderRefResult
    Dim ReferenceCreated As Boolean
    Dim FolderCreated As Boolean
End Structure

Public Structure OSCheckResult
    Dim OverallOK As Boolean
    Dim TechNameOK As Boolean
    Dim ObjExists As Boolean
    Dim Authorized As Boolean
    Dim ObjLockedByUser As Boolean
    Dim LockUser As String
    Dim WhereUsedList As OSWhereUsedList
End Structure


Public Structure OSDeleteResult
    Dim Deleted As Boolean
    Dim CheckResult As OSCheckResult
End Structure

Public Structure OSPostProcSaveAsNewResult
    Dim HistoryEntryUpdated As Boolean
    Dim FolderEntryUpdated As Boolean
End Structure

''' <summary>Rows of the extended search: all three attribute rows.</summary>
Friend Enum OSSearchOptions
    All = 3
End Enum
