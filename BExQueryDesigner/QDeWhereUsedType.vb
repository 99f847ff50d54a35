''' <exclude />
''' <remarks>
''' <para>
''' WhereUsed Organisation
''' </para>
''' </remarks>
Friend Enum QDeWhereUsedType

    '' Protocolnode in WhereUsedTable
    ProtocolRoot = 0

    '' Internal Root of WhereUsedTable (Protocolnode if no entry)
    RootInternal = 1

    '' Root Content is stored 
    RootExternal = 2

    '' UsedNode to be displayed with element within the same DRI 
    UsedNodeInternal = 3

    '' UsingNode to be displayed with element within the same DRI 
    UsingNodeInternal = 4

    '' UsedNode to be displayed with element within a different DRI 
    UsedNodeExternal = 5

    '' UsingNode to be displayed with element within a different DRI 
    UsingNodeExternal = 6

End Enum
