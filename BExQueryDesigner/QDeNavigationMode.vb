''' <exclude />
Friend Enum QDeNavigationMode

    '' init
    Nil = -1

    '' free query 
    Free = 0

    '' obligatory query 
    Obligatory = 1

    '' external data access is not possible 
    NotAllowed = 2

    '' characteristic relevant for local frontend data access only 
    OnlyRestricted = 3

End Enum
