' Declares two empty classes and a class holding a public headers collection plus enums for node
' add positions and node kinds.
Imports BExCommon.Types
Imports BExCommon.VariousUtils
Imports System.Collections.ObjectModel


Namespace BExGrid
Public Class nojunk
End Class
Public Class uu

End Class
Public Class SAPC1GridConst
    ''' <summary>
    ''' No initializer, so it is Nothing until assigned.
    ''' </summary>
    Public headers As Collection
    Public Enum SAPC1GridAddType
        FirstChild = 1
        LastChild = 2
        FirstSibling = 3
        PreviousSibling = 4
        NextSibling = 5
        LastSibling = 6
    End Enum

    ''' <summary>
    ''' Values are 1, 3 and 4, with no member for 2.
    ''' </summary>
    Public Enum SAPC1GridNodeType
        Hidden = 4
        Leaf = 1
        Folder = 3
    End Enum
End Class


End Namespace
