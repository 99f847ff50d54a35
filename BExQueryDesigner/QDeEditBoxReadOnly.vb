''' <exclude />
Friend Enum QDeEditBoxReadOnly

    '' use Editor property ReadOnly 
    AsControl = 0

    '' ReadOnly is fixed to true
    Always = 1

    '' ReadOnly is fixed to false
    Never = 2

End Enum
