''' <exclude/>
''' <summary>
''' Defines allowed InfoObjects that should be returned to application listeds
''' </summary>
''' <remarks>none defaults to all InfoObjects in Dimensions
''' </remarks>
Friend Enum QDeInfoObjectFilter

    '' none defaults toinfoobjects in Dimensions
    All = 0

    '' all objects in Dimensions
    InDimensions = 1

End Enum
