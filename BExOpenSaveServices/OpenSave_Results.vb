' Result holders: the object opened, and for save-as the object, target folder and overwrite
' choice.
Imports dramevel.bi.et.common

Public Class OSOpenResult
    Public SelectedObjectInfo As OSObjectInformation
End Class

Public Class OSSaveAsNewResult
    Public ObjectSelectedForOverwrite As Boolean
    Public ObjectInfo As OSObjectInformation
    Public SelectedFolderInfo As OSFolderInformation
End Class
