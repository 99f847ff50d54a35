''' <exclude/>
Friend Enum QDeTableName

    '' anytree beginning with root node 
    WhereUsed

    '' get child members of a structure
    StrMemChildMembers

    '' get priority properties for structure member
    StrMemPrio

    '' all hierarchies to show in view from eltdir
    HashedEltDir

    '' all crosssections from cells and structure members 
    HashedEltXRef

    '' all selections from query object 
    HashedSelect

End Enum
